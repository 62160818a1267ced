/*
 * Opens a company for tests: it closes any open session, points IPP_STANDIN_STORE at the given
 * folder and runs CommonHousekeeper. It then calls QBAPIHouseKeeper with a fresh profile and
 * copies the context and data service it returns into qbCommon's shared state.
 */
using System;
using QBOAPIV3VS2010;
using Xunit;

namespace IIFImporterQBO.Tests
{
    internal static class StandInCompany
    {
        // A new store and realm, opened as the library's housekeeper opens a company from a saved profile.
        public static Intuit.Ipp.Core.ServiceContext Open(string pStoreFolder)
        {
            qbCommon.QBClose(false);
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", pStoreFolder);
            aIIFImporterM.CommonHousekeeper();
            // Next(100000, 999999) excludes its upper bound, so the realm id is "46208163" plus a
            // suffix from 100000 to 999998, which usually gives each call its own realm.
            var profile = new IppRealmOAuthProfile { realmId = "46208163" + new Random().Next(100000, 999999), accessToken = "token", accessSecret = "secret" };
            Intuit.Ipp.Core.ServiceContext ctx = null;
            Intuit.Ipp.DataService.DataService ds = null;
            string reason = "", realm = "", token = "", secret = "", key = "", keySecret = "";
            // A false result fails the test and shows the housekeeper's reason text.
            Assert.True(QBAPIV3Cl.QBAPIHouseKeeper(ref realm, ref token, ref secret, ref key, ref keySecret, ref ctx, ref ds, true, profile, ref reason), reason);
            qbCommon.aQBCom.theContext = ctx;
            qbCommon.aQBCom.TheDataService = ds;
            qbCommon.QBOpened = true;
            return ctx;
        }
    }
}
