/*
 * Serializable holder for one realm's OAuth access token, secret, realm id, data source and expiry
 * time. Each property is a plain get/set over a private field with no checks, so any value, null
 * included, is kept as given.
 */
using System;

namespace IIFImporterQBO
{
	[Serializable]
	public class IppRealmOAuthProfile
	{

		private string m_accessToken;
		private string m_accessSecret;
		private string m_realmId;
		private string m_dataSource;

		/// <summary>
		/// Holds DateTime.MinValue until set, since DateTime is a value type.
		/// </summary>
		private DateTime m_expirationDateTime;

		public IppRealmOAuthProfile()
		{
		}

		public string accessToken
		{
			get
			{
				return m_accessToken;
			}
			set
			{
				m_accessToken = value;
			}
		}

		public string accessSecret
		{
			get
			{
				return m_accessSecret;
			}
			set
			{
				m_accessSecret = value;
			}
		}

		public string realmId
		{
			get
			{
				return m_realmId;
			}
			set
			{
				m_realmId = value;
			}
		}

		public string dataSource
		{
			get
			{
				return m_dataSource;
			}
			set
			{
				m_dataSource = value;
			}
		}

		public DateTime expirationDateTime
		{
			get
			{
				return m_expirationDateTime;
			}
			set
			{
				m_expirationDateTime = value;
			}
		}
	}
}
