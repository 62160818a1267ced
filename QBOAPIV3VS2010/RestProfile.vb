' Keeps the company's realm id, OAuth token pair and data source in an XML file under
' CommonStubNew.ProdPathGlobal. Save rewrites the whole file from the current instance.
' GetRestProfile reads that file back, or returns defaults when it is absent.
Imports System.IO
Imports System.Xml.Serialization

''' <summary>The OAuth profile of the company that RestHelper reaches, kept in RestProfile.xml under the product path.</summary>
<Serializable>
Public Class RestProfile
    Public Property RealmId As String = ""
    Public Property OAuthAccessToken As String = ""
    Public Property OAuthAccessTokenSecret As String = ""
    Public Property DataSource As Integer = -1

    Private Shared Function ProfileFFn() As String
        ' The path is joined by plain concatenation, so ProdPathGlobal must already end with a
        ' directory separator.
        Return CommonStubNew.ProdPathGlobal & "RestProfile.xml"
    End Function

    Public Sub Save()
        Using stream As FileStream = File.Create(ProfileFFn())
            Dim serializer As New XmlSerializer(GetType(RestProfile))
            serializer.Serialize(stream, Me)
        End Using
    End Sub

    Public Shared Function GetRestProfile() As RestProfile
        ' A missing file is not an error: the caller gets empty strings and DataSource -1 instead
        ' of Nothing.
        If Not File.Exists(ProfileFFn()) Then Return New RestProfile
        Using stream As FileStream = File.OpenRead(ProfileFFn())
            Dim serializer As New XmlSerializer(GetType(RestProfile))
            Return CType(serializer.Deserialize(stream), RestProfile)
        End Using
    End Function
End Class
