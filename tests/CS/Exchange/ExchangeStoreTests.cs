/*
 * Exercises ExchangeDataAccessor against a fresh store folder in each test. Two helpers build
 * export archives and open an accessor, and each fact drives one lifecycle from registration
 * through status changes to where the files end up. Registration keeps its own copy of a file in
 * the store, and later assertions find that copy either by a store-relative FILE_PATH or by fixed
 * subfolders such as ImportOK and ImportNG under the company and ship codes. The tests share no
 * state because each one works in its own temp folders, which are left on disk afterwards.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using ExchangeDataAccessLib;
using Newtonsoft.Json;
using Xunit;

namespace SPICS.Tests.Exchange
{
    // The exchange store (CmaxsMail.db under SENDRECV) as SPICS uses it: export files with export.info,
    // their send and receive states, and order files to and from suppliers.
    public class ExchangeStoreTests
    {
        private static string NewDir(string name)
        {
            // The GUID in "N" format (32 hex digits, no hyphens) gives each call its own folder,
            // so repeated or parallel runs do not see each other's stores.
            string dir = Path.Combine(Path.GetTempPath(), "spics-" + name + "-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            return dir;
        }

        // An export archive as SPICS makes it: the .mdb and export.info (the JSON of SetExportInfo).
        private static string MakeExport(string dir, string fileName, string id, string executeDate, bool withInfo = true)
        {
            string zip = Path.Combine(dir, fileName);
            // Whatever extension fileName has (".cmx" in the tests), the archive is an ordinary
            // zip written by ZipFile.
            using (ZipArchive a = ZipFile.Open(zip, ZipArchiveMode.Create))
            {
                using (var w = new StreamWriter(a.CreateEntry("SPICSC_EXPORT.mdb").Open())) w.Write("mdb");
                // Passing withInfo false gives an archive with only the .mdb, which is how the
                // tests check that registration refuses an export without export.info.
                if (withInfo)
                {
                    // The tests later query by these fields: GetData looks up ID,
                    // GetSpicsImportData is called with the same company, ship and dept codes, and
                    // EXECUTE_DATE is all that separates the older export from the newer one.
                    var info = new ExchangeData
                    {
                        ID = id, COMPANY_CODE = "SMPL", SHIP_CODE = "SMP1", DEPT_CODE = "D", SYSTEM_NO = 2,
                        EXECUTE_DATE = executeDate, DIRECTION = DataDirection.DALTETEC_To_HQS,
                    };
                    using (var w = new StreamWriter(a.CreateEntry("export.info").Open()))
                        w.Write(JsonConvert.SerializeObject(info, Formatting.Indented));
                }
            }
            return zip;
        }

        private static ExchangeDataAccessor Open(string store)
        {
            // Initialize takes the store folder itself; MailServerInfoTests shows that
            // CmaxsMail.db is kept there.
            var dao = new ExchangeDataAccessor();
            dao.Initialize(store);
            return dao;
        }

        [Fact]
        public void ReceivedExportIsOfferedOnceAndMovesToImportedAfterTheImport()
        {
            string src = NewDir("src"), store = NewDir("store");
            var dao = Open(store);
            // Both archives carry the same codes and differ only in ID, file name and an
            // EXECUTE_DATE one day apart.
            Assert.True(dao.RegistExchangeData(MakeExport(src, "old.cmx", "A_SMPL_SMP1_HQS", "2026/12/01 10:00:00"), DataDirection.FromDALTETEC));
            Assert.True(dao.RegistExchangeData(MakeExport(src, "new.cmx", "B_SMPL_SMP1_HQS", "2026/12/02 10:00:00"), DataDirection.FromDALTETEC));
            // Registration on its own leaves a file in the Ready state.
            Assert.Equal(DataStatus.Ready, dao.GetData("B_SMPL_SMP1_HQS").STATUS);

            // Only the newest file is offered; the older one is discarded.
            List<ExchangeData> offered = dao.GetSpicsImportData("SMPL", "SMP1", "D");
            // Asking for the offer has a side effect: of the two Ready exports, only the one with
            // the later EXECUTE_DATE is returned, and the earlier one is set to ImportDiscard.
            Assert.Single(offered);
            Assert.Equal("B_SMPL_SMP1_HQS", offered[0].ID);
            Assert.Equal(DataStatus.ImportDiscard, dao.GetData("A_SMPL_SMP1_HQS").STATUS);
            // FILE_PATH is relative to the store folder and points at the copy held there, not at
            // the archive in src.
            Assert.True(File.Exists(Path.Combine(store, offered[0].FILE_PATH)));

            // Reporting success moves the archive to ImportOK under the company and ship codes
            // with its file name unchanged, and the export is no longer offered.
            Assert.True(dao.RegistImportResult(offered[0].ID, true));
            ExchangeData done = dao.GetData("B_SMPL_SMP1_HQS");
            Assert.Equal(DataStatus.Imported, done.STATUS);
            // The same status is checked under both the Imported and the Success names.
            Assert.Equal(DataStatus.Success, done.STATUS);
            Assert.True(File.Exists(Path.Combine(store, "ImportOK", "SMPL", "SMP1", "new.cmx")));
            Assert.Empty(dao.GetSpicsImportData("SMPL", "SMP1", "D"));
        }

        [Fact]
        public void FailedImportIsRecordedAsFailureAndKeptApart()
        {
            string src = NewDir("src"), store = NewDir("store");
            var dao = Open(store);
            // FromHQS is accepted in the same way as FromDALTETEC.
            Assert.True(dao.RegistExchangeData(MakeExport(src, "bad.cmx", "C_SMPL_SMP1_HQS", "2026/12/03 10:00:00"), DataDirection.FromHQS));
            // The call returns true even for a failed import, because it reports that the result
            // was recorded; the failure itself shows in the FAIL status and in the move to
            // ImportNG.
            Assert.True(dao.RegistImportResult("C_SMPL_SMP1_HQS", false));
            Assert.Equal(DataStatus.FAIL, dao.GetData("C_SMPL_SMP1_HQS").STATUS);
            Assert.True(File.Exists(Path.Combine(store, "ImportNG", "SMPL", "SMP1", "bad.cmx")));
        }

        [Fact]
        public void ExportIsQueuedUnsentThenMarkedSent()
        {
            string src = NewDir("src"), store = NewDir("store");
            var dao = Open(store);
            Assert.True(dao.ExportToHQS(MakeExport(src, "exp.cmx", "D_SMPL_SMP1_DALTETEC", "2026/12/04 10:00:00")));

            // GetSendRequestList returns only unsent entries: the export shows up in Init before
            // its result is reported and is gone once it is marked sent.
            ExchangeData queued = Assert.Single(dao.GetSendRequestList());
            Assert.Equal(DataStatus.Init, queued.STATUS);
            Assert.Equal(DataDirection.HQS_To_DALTETEC, queued.DIRECTION);
            // The count starts at zero because no send has been tried yet.
            Assert.Equal(0, queued.SEND_TRY_COUNT);

            Assert.True(dao.RegistExportResult(queued.ID, true));
            Assert.Equal(DataStatus.Sent, dao.GetData(queued.ID).STATUS);
            Assert.Empty(dao.GetSendRequestList());
        }

        [Fact]
        public void ExchangeDataTakesOnlyShipOfficeDirectionsAndNeedsExportInfo()
        {
            string src = NewDir("src"), store = NewDir("store");
            var dao = Open(store);
            // ToSupplier is refused here because this call takes only the ship and office
            // directions, and the second call is refused because its archive has no export.info,
            // even though FromHQS is allowed.
            Assert.False(dao.RegistExchangeData(MakeExport(src, "sup.cmx", "E", "2026/12/05 10:00:00"), DataDirection.ToSupplier));
            Assert.False(dao.RegistExchangeData(MakeExport(src, "noinfo.cmx", "F", "2026/12/05 10:00:00", false), DataDirection.FromHQS));
            // Neither refused call leaves a record behind.
            Assert.Empty(dao.GetExchangeDataListAll());
        }

        [Fact]
        public void OrderFileToSupplierIsQueuedAndItsReplyImported()
        {
            string src = NewDir("src"), store = NewDir("store");
            var dao = Open(store);
            string order = Path.Combine(src, "ORDER_R001.xls");
            File.WriteAllText(order, "order");
            // The order file's path comes last; the accessor queues it for the supplier with the
            // Init status.
            Assert.True(dao.ExportToSupplier("SMPL", "Sample", "SMP1", "Sample Ship", "D", "R001",
                new List<string> { "supplier@example.com" }, new List<string>(), "body", OrderType.kind_order, order));
            // The send list for orders is filtered by company code only.
            OrderExchangeData sent = Assert.Single(dao.GetSendOrderRequestList("SMPL"));
            Assert.Equal(DataDirection.ToSupplier, sent.DIRECTION);
            Assert.Equal(DataStatus.Init, sent.STATUS);

            // The supplier's reply comes twice: both files lie in the order's folder of the store.
            string reply = Path.Combine(src, "REPLY_R001.xls");
            File.WriteAllText(reply, "reply");
            // Registering the same reply file twice succeeds both times and does not count as a
            // duplicate error.
            for (int i = 0; i < 2; i++)
                Assert.True(dao.RegistOrderExchangeData(new OrderExchangeData
                {
                    COMPANY_CODE = "SMPL", SHIP_CODE = "SMP1", DEPT_CODE = "D", REQUISITION_NO = "R001", ORDER_ID = sent.ORDER_ID,
                    ORDER_TYPE = OrderType.kind_order, DIRECTION = DataDirection.FromSupplier, FILE_PATH = reply,
                }));

            // SPICS asks for the reply by the name DALTETEC_To_Supplier and a quotation is another kind.
            Assert.Null(dao.GetDataFromSuppliers("SMPL", "SMP1", "D", "R001", OrderType.kind_sales, DataDirection.DALTETEC_To_Supplier));
            // The match uses the codes, the requisition number and the order kind, so the
            // kind_sales lookup above finds nothing for a reply registered as kind_order.
            OrderExchangeData got = dao.GetDataFromSuppliers("SMPL", "SMP1", "D", "R001", OrderType.kind_order, DataDirection.DALTETEC_To_Supplier);
            Assert.Equal(DataStatus.Ready, got.STATUS);
            Assert.True(dao.RegistOrderImportResult(got.ID, true));
            Assert.Equal(DataStatus.Imported, dao.GetOrderData(got.ID).STATUS);
            // After the import, FILE_PATH is again relative to the store folder.
            Assert.True(File.Exists(Path.Combine(store, dao.GetOrderData(got.ID).FILE_PATH)));
        }

        [Fact]
        public void MailTemplatesAreCreatedChangedAndDeleted()
        {
            // Templates involve no files, so only a store folder is needed.
            var dao = Open(NewDir("store"));
            var t = new OrderMailTemplate { TEMPLATE_NAME = "Quotation", COMPANY_CODE = "SMPL", IsEditable = true, BODY = "Dear supplier",
                TO_ADDRESS = new List<string> { "a@example.com" }, CC_ADDRESS = new List<string>() };
            // The template has no ID yet; the copy read back carries the ID that the update and
            // the delete below use.
            Assert.True(dao.UpdateOrderMailTemplate(t));
            OrderMailTemplate stored = Assert.Single(dao.GetOrderMailTemplate("SMPL"));
            stored.BODY = "Dear supplier, please quote.";
            // Saving the stored copy, which carries its ID, replaces the template instead of
            // adding a second one, as the Single check shows.
            Assert.True(dao.UpdateOrderMailTemplate(stored));   // a change is a successful save too
            Assert.Equal("Dear supplier, please quote.", Assert.Single(dao.GetOrderMailTemplate("SMPL")).BODY);
            Assert.True(dao.DeleteOrderMailTemplate(stored.ID));
            Assert.Empty(dao.GetOrderMailTemplate("SMPL"));
        }
    }
}
