/*
 * Keeps a LiteDB file that holds exchange records, order records, mail server settings, address
 * book entries and mail templates, and moves the files behind those records between inbound,
 * outbound, success and failure folders under one base directory. Initialize must run first,
 * because it sets the base path and the six folder paths that the data methods check before they
 * touch disk or database. Registering a file copies it into Import or Export and writes a record
 * with status Received or Export. A later result call moves the file to the matching OK or NG
 * folder and updates the status and path through UpdateDataStatus or UpdateOrderDataStatus. Each
 * call opens and disposes its own shared-mode database connection.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Text;
using ExcelDataReader;
using LiteDB;
using log4net;
using Newtonsoft.Json;

namespace ExchangeDataAccessLib
{
    /// <summary>
    /// Holds no database handle between calls. Its only state is the set of paths fixed by
    /// Initialize, so one instance can serve any number of calls, and each call builds its own
    /// connection string from mDBPath.
    /// </summary>
    public class ExchangeDataAccessor
    {
        #region 定数宣言
        /// <summary>
        /// ロガー
        /// </summary>
        private static readonly ILog _logger = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

        /// <summary>
        /// Base folder that holds the database file. It is null until Initialize runs, and while it
        /// is null every data method returns null or false without opening the database.
        /// </summary>
        private string     mDBPath    = null;
        /// <summary>
        /// Outbound drop folder. RegistExchangeData and RegistOrderExchangeData copy files below
        /// it, under company and ship subfolders, before they are sent.
        /// </summary>
        private string     mExportStorePath = null;
        /// <summary>
        /// Target for outbound files whose send was reported as successful to RegistExportResult or
        /// RegistOrderExportResult. The file is moved here under the same company and ship
        /// subfolders.
        /// </summary>
        private string     mExportSuccessStorePath = null;
        /// <summary>
        /// Target for outbound files whose send was reported as failed. The result methods move
        /// them here instead of into the success folder.
        /// </summary>
        private string     mExportFailStorePath = null;
        /// <summary>
        /// Inbound folder. Received zips, order files and Excel logs are copied below it, under
        /// company and ship subfolders, and wait there for the import result.
        /// </summary>
        private string     mImportStorePath = null;
        /// <summary>
        /// Target for inbound files reported as imported successfully by RegistImportResult or
        /// RegistOrderImportResult.
        /// </summary>
        private string     mImportSuccessStorePath = null;
        /// <summary>
        /// Target for inbound files reported as failed by the import result methods.
        /// </summary>
        private string     mImportFailStorePath = null;
        /// <summary>
        /// File name that _MakeConnectionString joins to mDBPath to form the database file path.
        /// </summary>
        private const string CMAXS_MAILDB_NAME = "CmaxsMail.db";
        /// <summary>
        /// メールDBのパスワード(本社・本船の両方が同じ値で開く。空は暗号化なし)
        /// </summary>
        private const string CMAXS_MAILDB_PWD = "";
        #endregion

        #region プライベートメソッド
        /// <summary>
        /// データベース接続文字列取得
        /// </summary>
        private string _MakeConnectionString()
        {
            // Joins the base path, a separator and the file name, then adds the shared connection
            // mode. The password clause is added only when the password constant is non-empty. For
            // an mDBPath of D:\data on Windows the result starts with
            // Filename=D:\data\CmaxsMail.db;Connection=shared.
            return "Filename=" + mDBPath + System.IO.Path.DirectorySeparatorChar + ExchangeDataAccessor.CMAXS_MAILDB_NAME + ";Connection=shared" +
                   (ExchangeDataAccessor.CMAXS_MAILDB_PWD.Length == 0 ? "" : ";Password=" + ExchangeDataAccessor.CMAXS_MAILDB_PWD);
        }

        /// <summary>
        /// 指定パスが基準フォルダ配下か判定
        /// </summary>
        private static bool _IsUnderDirectory(string aBasePath, string aPath)
        {
            // Both paths are made absolute, stripped of trailing separators of either kind and
            // given exactly one separator back. That way a prefix match cannot accept a sibling
            // folder with a longer name: the base D:\db\Export becomes D:\db\Export\, and
            // D:\db\ExportOK\C1 becomes D:\db\ExportOK\C1\, which does not start with the base.
            string basePath = Path.GetFullPath(aBasePath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            string fullPath = Path.GetFullPath(aPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            // Case-insensitive prefix test on the resolved paths. GetFullPath resolves any ..
            // segment first, so Export\..\Other ends up outside the base and returns false. A path
            // equal to the base itself returns true.
            return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase);
        }
        #endregion

        #region パブリックメソッド
        /// <summary>
        /// 初期化(必ず最初に実行)
        /// </summary>
        /// <param name="aDBPath">データベース格納パス</param>
        public void Initialize(string aDBPath)
        {
            // Must run before any other call, because until then mDBPath and all store paths stay
            // null and the data methods return early. The enum setting below is made on the
            // process-wide global mapper, so it changes how every LiteDB mapping in this process
            // stores enums, including STATUS, DIRECTION and ORDER_TYPE, which the queries of this
            // class compare.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            // 列挙型をint型として扱う設定
            LiteDB.BsonMapper.Global.EnumAsInteger = true;

            // Trailing platform separators are removed so that each join below adds exactly one:
            // D:\db\ becomes D:\db, and the export folder becomes D:\db\Export. A null argument
            // throws here before any field is set.
            mDBPath = aDBPath.TrimEnd(Path.DirectorySeparatorChar);
            // The six folders are only computed here, not created. The Regist and result methods
            // create the company and ship subfolders on demand with Directory.CreateDirectory,
            // which also creates any missing parents such as these folders.
            mExportStorePath = mDBPath + System.IO.Path.DirectorySeparatorChar + "Export";
            mExportSuccessStorePath = mDBPath + System.IO.Path.DirectorySeparatorChar + "ExportOK";
            mExportFailStorePath = mDBPath + System.IO.Path.DirectorySeparatorChar + "ExportNG";
            mImportStorePath = mDBPath + System.IO.Path.DirectorySeparatorChar + "Import";
            mImportSuccessStorePath = mDBPath + System.IO.Path.DirectorySeparatorChar + "ImportOK";
            mImportFailStorePath = mDBPath + System.IO.Path.DirectorySeparatorChar + "ImportNG";

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
        }

        /// <summary>
        /// 船隊メールサーバー設定情報を読み込む
        /// </summary>
        /// <param name="aID">読み込むコレクション</param>
        /// <returns>船隊メールサーバー設定情報(見つからない場合はnull)</returns>
        public MailServerInfo LoadMailServerInfo(int aID = 1)
        {
            // Defaults to record ID 1. It returns null both when Initialize has not run and when
            // no record has that ID, so the result alone does not tell the two cases apart.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            // Opens a fresh LiteDatabase for this call and disposes it at the end of the using
            // block, so no connection or file handle is kept between calls.
            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 船隊メールサーバー設定情報にアクセス
                ILiteCollection<MailServerInfo> col = db.GetCollection<MailServerInfo>("MailServerInfo");
                // If no collection object is returned, the call ends with null, the same result as
                // in the uninitialized case.
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // データ取得
                MailServerInfo data = col.FindOne(x => x.ID == aID);

                // FindOne returns the first match or null. SaveMailServerInfo keeps ID values
                // unique through its index, so at most one record can match.
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return data;
            }
        }

        /// <summary>
        /// 船隊メールサーバー設定情報を読み込む(すべて)
        /// </summary>
        /// <returns>船隊メールサーバー設定情報(見つからない場合はnull)</returns>
        public List<MailServerInfo> LoadMailServerInfoAll()
        {
            // Returns every mail server record in storage order, or an empty list when there are
            // none. Null comes back only from the uninitialized check or the collection check.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 船隊メールサーバー設定情報にアクセス
                ILiteCollection<MailServerInfo> col = db.GetCollection<MailServerInfo>("MailServerInfo");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // データ取得
                List<MailServerInfo> data = col.FindAll().ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return data;
            }
        }

        /// <summary>
        /// 船隊メールサーバー設定情報を保存
        /// </summary>
        /// <param name="aData">登録データ</param>
        /// <returns>bool</returns>
        public bool SaveMailServerInfo(MailServerInfo aData)
        {
            // Inserts aData when no record has its key and replaces the stored record otherwise.
            // The result is true once the write completes, whichever of the two happened, and
            // false only from the guard checks.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 船隊メールサーバー設定情報にアクセス
                ILiteCollection<MailServerInfo> col = db.GetCollection<MailServerInfo>("MailServerInfo");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // Ensures a unique index on ID before each write. The index is created on first
                // use and reused after that, and it rejects a second document with the same ID
                // value.
                col.EnsureIndex(x => x.ID, true);

                // 保存
                col.Upsert(aData);
            }

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return true;
        }

        /// <summary>
        /// 船隊メールサーバー設定情報を削除
        /// </summary>
        /// <param name="aID">削除対象</param>
        /// <returns>削除結果</returns>
        public bool DeleteMailServerInfo(int aID)
        {
            // Stays false unless a delete actually ran and reported a removed record.
            bool ret = false;

            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 船隊メールサーバー設定情報にアクセス
                ILiteCollection<MailServerInfo> col = db.GetCollection<MailServerInfo>("MailServerInfo");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // IDs 0 and 1 are never deleted here. For them the call returns false without
                // touching the collection, so record 1, which LoadMailServerInfo reads by default,
                // stays in place. Any other ID goes to Delete, which returns false when no record
                // had that key.
                if ((aID != 0) && (aID != 1))
                {
                    // 削除実行
                    ret = col.Delete(aID);
                }
            }

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return ret;
        }

        /// <summary>
        /// 交換オーダー送信アドレス帳情報を読み込む(すべて)
        /// </summary>
        /// <returns>交換オーダー送信アドレス帳情報(見つからない場合はnull)</returns>
        public List<SendAddress> GetSendAddressAll()
        {
            // Reads the whole address book and sorts it by SHIP_CODE in ascending order inside the
            // query, so the entries of one ship come back next to each other.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換オーダー送信アドレス帳情報にアクセス
                ILiteCollection<SendAddress> col = db.GetCollection<SendAddress>("MailAddressBook");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // データ取得
                List<SendAddress> data = col
                    .Query()
                    .OrderBy(x => x.SHIP_CODE, Query.Ascending)
                    .ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return data;
            }
        }

        /// <summary>
        /// 交換オーダー送信アドレス帳情報を読み込む
        /// </summary>
        /// <param name="aCompanyCode">会社コード</param>
        /// <param name="aShipCode">船舶コード</param>
        /// <param name="aSystemNo">システム番号</param>
        /// <returns>交換オーダー送信アドレス帳情報(見つからない場合はnull)</returns>
        public SendAddress GetSendAddress(string aCompanyCode, string aShipCode, CmaxsSystemNo aSystemNo)
        {
            // Matches company code, ship code and system number together and returns the first
            // such entry, or null when there is none.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換オーダー送信アドレス帳情報にアクセス
                ILiteCollection<SendAddress> col = db.GetCollection<SendAddress>("MailAddressBook");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // Turns the enum into its int value so the comparison matches the numeric
                // SYSTEM_NO stored on the entry.
                int no = (int)aSystemNo;

                // データ取得
                SendAddress data = col
                    .FindOne(x => x.COMPANY_CODE.Equals(aCompanyCode) &&
                                  x.SHIP_CODE.Equals(aShipCode) &&
                                  x.SYSTEM_NO.Equals(no));

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return data;
            }
        }

        /// <summary>
        /// 交換オーダー送信アドレス帳情報を更新
        /// </summary>
        /// <param name="aData">登録データ</param>
        /// <returns>bool</returns>
        public bool UpdateSendAddress(SendAddress aData)
        {
            // Returns Upsert's own result, which is true when aData was inserted as a new entry
            // and false when an existing entry with the same key was replaced. A false result here
            // therefore does not mean the write failed.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換オーダー送信アドレス帳情報にアクセス
                ILiteCollection<SendAddress> col = db.GetCollection<SendAddress>("MailAddressBook");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }
                col.EnsureIndex(x => x.ID, true);

                // 保存
                Boolean ret = col.Upsert(aData);

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
        }

        /// <summary>
        /// 交換オーダー送信アドレス帳情報を削除
        /// </summary>
        /// <param name="aID">削除対象</param>
        /// <returns>削除結果</returns>
        public bool DeleteSendAddress(int aID)
        {
            // Unlike DeleteMailServerInfo, no ID is protected. The result is false when no entry
            // had that key.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換オーダー送信アドレス帳情報にアクセス
                ILiteCollection<SendAddress> col = db.GetCollection<SendAddress>("MailAddressBook");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                bool ret = col.Delete(aID);

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
        }

        /// <summary>
        /// 発注納品データ受信取得
        /// </summary>
        /// <param name="aCompanyCode">会社コード</param>
        /// <param name="aShipCode">船舶コード</param>
        /// <param name="aDeptCode">部署コード</param>
        /// <returns>発注納品データ受信(見つからない場合はnull)</returns>
        public List<ExchangeData> GetPmsImportData(string aCompanyCode, string aShipCode, string aDeptCode)
        {
            // Besides returning the newest received PMS record for this company, ship and
            // department, this marks every older received record for the same keys as
            // ImportDiscard through _GetLatestData. Calling it therefore changes stored statuses.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            List<ExchangeData> lst = _GetLatestData(aCompanyCode, aShipCode, aDeptCode, (int)CmaxsSystemNo.CMAXS_PMS);

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return lst;
        }

        /// <summary>
        /// SPICS受入実績受信取得
        /// </summary>
        /// <param name="aCompanyCode">会社コード</param>
        /// <param name="aShipCode">船舶コード</param>
        /// <param name="aDeptCode">部署コード</param>
        /// <returns>SPICS受入実績受信(見つからない場合はnull)</returns>
        public List<ExchangeData> GetSpicsImportData(string aCompanyCode, string aShipCode, string aDeptCode)
        {
            // Works like GetPmsImportData but with the SPICS system number. Older received records
            // for the same keys are discarded as a side effect.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            List<ExchangeData> lst = _GetLatestData(aCompanyCode, aShipCode, aDeptCode, (int)CmaxsSystemNo.CMAXS_SPICS);

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return lst;
        }

        /// <summary>
        /// Returns a list with at most one record: the received record with the greatest
        /// EXECUTE_DATE for the given company, ship, department and system number. Every other
        /// matching received record is set to ImportDiscard. With three matches, the newest is
        /// returned and the other two are updated; with no matches, an empty list comes back.
        /// </summary>
        private List<ExchangeData> _GetLatestData(string aCompanyCode, string aShipCode, string aDeptCode, int aSystemType)
        {
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> exdtCol = db.GetCollection<ExchangeData>("ExchangeData");
                if (exdtCol == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // システム番号毎Max1件の最新のデータ取得
                var lstBuf = exdtCol.Query()
                    .Where(x => x.COMPANY_CODE.Equals(aCompanyCode) &&
                                x.SHIP_CODE.Equals(aShipCode) &&
                                x.DEPT_CODE.Equals(aDeptCode) &&
                                x.SYSTEM_NO.Equals(aSystemType) &&
                                x.STATUS == DataStatus.Received)
                    .OrderByDescending(x => x.EXECUTE_DATE)
                    .ToList();

                // Candidates arrive newest first, so the loop keeps the first one. EXECUTE_DATE is
                // sorted as stored. For the yyyy/MM/dd HH:mm:ss text that RegistCharteredAblogData
                // writes, text order equals time order, because every field has a fixed width and
                // the fields run from year down to second.
                List<ExchangeData> lst = new List<ExchangeData>();
                if (lstBuf != null)
                {
                    // Marks that the single kept item has already been taken, so every later item
                    // is discarded.
                    Boolean first = true;
                    foreach (var item in lstBuf)
                    {
                        if (first)
                        {
                            lst.Add(item);
                            first = false;
                        }
                        else
                        {
                            // UpdateDataStatus opens its own connection, in the same shared mode,
                            // while this one is still open. A failed update is only logged: the
                            // loop goes on and that record stays Received, so the next call sees
                            // it again. A successful discard also resets PROCESS_DATE, which
                            // starts the garbage collection age for that record.
                            if (!UpdateDataStatus(item.ID, DataStatus.ImportDiscard))
                            {
                                _logger.Error("[MESSAGE] UpdateDataStatus ImportDiscard error " + item.ID);
                            }
                        }
                    }
                }
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return lst;
            }
        }


        /// <summary>
        /// 交換オーダー運航日誌受信取得
        /// </summary>
        /// <param name="aShipCode">船舶コード</param>
        /// <returns>交換オーダー受信(見つからない場合はnull)</returns>
        public List<ExchangeData> GetAblogImportData(string aCompanyCode, string aShipCode, Boolean aChartered)
        {
            // Returns every received log record for the company and ship, oldest EXECUTE_DATE
            // first. Unlike _GetLatestData, it discards nothing. aChartered switches the system
            // number to the chartered log type that RegistCharteredAblogData writes.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> exdtCol = db.GetCollection<ExchangeData>("ExchangeData");
                if (exdtCol == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                int no = (int)CmaxsSystemNo.CMAXS_ABLOG;
                if (aChartered)
                {
                    no = (int)CmaxsSystemNo.CMAXS_CHARTERED_ABLOG;
                }

                // すべての最新のデータ取得
                var lst = exdtCol.Query()
                        .Where(x => x.COMPANY_CODE.Equals(aCompanyCode) &&
                                    x.SHIP_CODE.Equals(aShipCode) &&
                                    x.SYSTEM_NO.Equals(no) &&
                                    x.STATUS == DataStatus.Received)
                        .OrderBy(x => x.EXECUTE_DATE, Query.Ascending)
                        .ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return lst;
            }
        }

        /// <summary>
        /// 交換オーダー運航日誌受信取得(船HQ)
        /// </summary>
        /// <param name="aCompanyCode">会社コード</param>
        /// <returns>交換オーダー受信(見つからない場合はnull)</returns>
        public List<ExchangeData> GetAblogImportData(string aCompanyCode, Boolean aChartered)
        {
            // Works like the ship overload but has no ship filter, so the received log records of
            // all ships of the company come back in one list ordered by EXECUTE_DATE.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> exdtCol = db.GetCollection<ExchangeData>("ExchangeData");
                if (exdtCol == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                int no = (int)CmaxsSystemNo.CMAXS_ABLOG;
                if (aChartered)
                {
                    no = (int)CmaxsSystemNo.CMAXS_CHARTERED_ABLOG;
                }

                // すべての最新のデータ取得
                var lst = exdtCol.Query()
                        .Where(x => x.COMPANY_CODE.Equals(aCompanyCode) &&
                                    x.SYSTEM_NO.Equals(no) &&
                                    x.STATUS == DataStatus.Received)
                        .OrderBy(x => x.EXECUTE_DATE, Query.Ascending)
                        .ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return lst;
            }
        }

        /// <summary>
        /// 交換データの掃除対象リスト取得
        /// </summary>
        /// <param name="aThresoldDays">閾値[日]</param>
        /// <returns>掃除対象データ(見つからない場合はnull)</returns>
        public List<ExchangeData> GarbageCollectionList(uint aThresoldDays)
        {
            // Deletes records in status Sent, Import or ImportDiscard whose PROCESS_DATE is at
            // least aThresoldDays days old, together with their files. It returns the whole
            // candidate list read by the query, including records that were too recent to delete.
            // Records in any other status, such as Received, Export, SendRetry, SendError or
            // ImportError, are left alone.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> exdtCol = db.GetCollection<ExchangeData>("ExchangeData");
                if (exdtCol == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 対象データ取得
                var exdtLst = exdtCol
                    .Query()
                    .Where(x => (x.STATUS == DataStatus.Sent)              ||
                                (x.STATUS == DataStatus.Import)            ||
                                (x.STATUS == DataStatus.ImportDiscard))
                    .ToList();

                // Example: with aThresoldDays 30, a record processed 31 days ago is deleted
                // because its date plus 30 days has already passed, while one processed 29 days
                // ago is kept. With 0, every candidate is deleted. Every status update resets
                // PROCESS_DATE, so the age counts from the latest change, not from registration.
                foreach (var exdt in exdtLst)
                {
                    if (exdt.PROCESS_DATE.AddDays(aThresoldDays) <= System.DateTime.Now)
                    {
                        // 掃除実行
                        try
                        {
                            // FILE_PATH is relative to mDBPath, so it is joined back onto the base
                            // here. After a result call it points into an OK or NG folder.
                            // File.Delete raises no error for a file that does not exist, and any
                            // other failure is only logged; the record below is removed in either
                            // case.
                            System.IO.File.Delete(this.mDBPath + System.IO.Path.DirectorySeparatorChar + exdt.FILE_PATH);
                        }
                        catch (Exception ex)
                        {
                            _logger.Error("[MESSAGE] file delete error " + ex.Message);
                        }

                        // Deletes the record through the same open connection that ran the query.
                        // The list read earlier is not changed by this and is what the method
                        // returns.
                        exdtCol.Delete(exdt.ID);
                        _logger.Info("[MESSAGE] deleted old data " + mDBPath + System.IO.Path.DirectorySeparatorChar + exdt.FILE_PATH);
                    }
                }

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return exdtLst;
            }
        }

        /// <summary>
        /// 交換データリスト取得(すべて)
        /// </summary>
        /// <returns>交換データリスト(見つからない場合はnull)</returns>
        public List<ExchangeData> GetExchangeDataListAll()
        {
            // Returns every exchange record, in every status and for all companies and ships,
            // without sorting.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> exdtCol = db.GetCollection<ExchangeData>("ExchangeData");
                if (exdtCol == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // すべてのデータを取得
                var exdtLst = exdtCol
                    .FindAll()
                    .ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return exdtLst;
            }
        }

        /// <summary>
        /// 送信要求中のデータ取得
        /// </summary>
        /// <returns>送信要求中のデータリスト(見つからない場合はnull)</returns>
        public List<ExchangeData> GetSendRequestList()
        {
            // Lists the exchange records waiting to be sent: status Export, set at registration,
            // or SendRetry, set by a caller through UpdateDataStatus. Records in SendError are not
            // listed, so a failed send stays out of this list until its status changes. No company
            // filter is applied.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> exdtCol = db.GetCollection<ExchangeData>("ExchangeData");
                if (exdtCol == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 送信要求リストを取得
                var exdtLst = exdtCol
                    .Find(x => (x.STATUS == DataStatus.Export) ||
                               (x.STATUS == DataStatus.SendRetry))
                    .ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return exdtLst;
            }
        }

        /// <summary>
        /// 送信要求中のデータ取得(交換オーダー)
        /// </summary>
        /// <returns>送信要求中のデータリスト(見つからない場合はnull)</returns>
        public List<OrderExchangeData> GetSendOrderRequestList(string aCompanyCode)
        {
            // Order counterpart of GetSendRequestList. It reads the OrderExchangeData collection
            // instead of ExchangeData and is limited to one company code.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<OrderExchangeData> orderCol = db.GetCollection<OrderExchangeData>("OrderExchangeData");
                if (orderCol == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 送信要求リストを取得
                var orderLst = orderCol
                    .Query()
                    .Where(x => ((x.STATUS == DataStatus.Export) || (x.STATUS == DataStatus.SendRetry)) && x.COMPANY_CODE.Equals(aCompanyCode))
                    .ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return orderLst;
            }
        }

        /// <summary>
        /// Stamps PROCESS_DATE with the local time and inserts the record. Insert only adds, so a
        /// record whose ID already exists makes LiteDB throw, and the catch blocks of both callers
        /// turn that into a false result.
        /// </summary>
        private Boolean _AddExchangeData(ExchangeData aData)
        {
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> col = db.GetCollection<ExchangeData>("ExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // PROCESS_DATE is set here rather than by the callers, so every new record starts
                // its garbage collection age at registration time.
                aData.PROCESS_DATE = System.DateTime.Now;

                col.EnsureIndex(x => x.ID, true);
                col.Insert(aData);
            }

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return true;
        }

        /// <summary>
        /// Same steps as _AddExchangeData for order records, but the write uses Upsert, so a record
        /// whose key already exists is replaced instead of rejected. Upsert's result is not used:
        /// true comes back once the write completes.
        /// </summary>
        private Boolean _AddOrderExchangeData(OrderExchangeData aData)
        {
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<OrderExchangeData> col = db.GetCollection<OrderExchangeData>("OrderExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                aData.PROCESS_DATE = System.DateTime.Now;

                col.EnsureIndex(x => x.ID, true);
                col.Upsert(aData);
            }

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return true;
        }

        /// <summary>
        /// 交換データ登録
        /// </summary>
        /// <param name="aFilePath">送受対象の圧縮ファイル名</param>
        /// <param name="aDirection">送受信区分</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean RegistExchangeData(string aFilePath, DataDirection aDirection)
        {
            // Registers a zip file either for sending or as received. The record comes from the
            // export.info JSON inside the zip, the zip is copied to the store folder under company
            // and ship subfolders with its own file name, and the record is inserted with a path
            // relative to mDBPath. The source file is copied, not moved, and stays where it was.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            String tmpStorePath = "";
            // Outbound directions use the Export folder and also require the OK and NG folders
            // that RegistExportResult later moves files into. Inbound directions use Import. Any
            // other direction returns false before the zip is opened.
            switch (aDirection)
            {
                case DataDirection.ToHQS:
                case DataDirection.ToDALTETEC:
                    if ((mExportStorePath == null) || (mExportSuccessStorePath == null) || (mExportFailStorePath == null))
                    {
                        _logger.Error("[MESSAGE] Export path is not setting.");
                        _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                        return false;
                    }
                    tmpStorePath = mExportStorePath;
                    break;
                case DataDirection.FromHQS:
                case DataDirection.FromDALTETEC:
                    if (mImportStorePath == null)
                    {
                        _logger.Error("[MESSAGE] Import path is not setting.");
                        _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                        return false;
                    }
                    tmpStorePath = mImportStorePath;
                    break;
                default:
                    _logger.Error("[MESSAGE] Unkwon direction " + aDirection.ToString());
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
            }

            ExchangeData expData = null;
            try
            {
                // Only the export.info entry is read; the rest of the archive is not checked. A
                // missing or corrupt zip or invalid JSON throws, the error is logged and expData
                // stays null, and the null check below turns that into false.
                using (ZipArchive archive = ZipFile.OpenRead(aFilePath))
                {
                    var expInfoEntry = archive.GetEntry("export.info");
                    if (expInfoEntry == null)
                    {
                        _logger.Error("[MESSAGE] export.info is not found.");
                        _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                        return false;
                    }

                    using (var reader = new StreamReader(expInfoEntry.Open(), Encoding.UTF8))
                    {
                        // Every field that is not set below, including ID, COMPANY_CODE,
                        // SHIP_CODE, SYSTEM_NO and EXECUTE_DATE, comes from this JSON. STATUS,
                        // DIRECTION and FILE_PATH are overwritten below, and for outbound files so
                        // is SEND_TRY_COUNT.
                        expData = JsonConvert.DeserializeObject<ExchangeData>(reader.ReadToEnd());
                    }
                }
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during zipfile processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
            }

            // Also reached when export.info holds the literal JSON null, which deserializes to
            // null.
            if (expData == null)
            {
                _logger.Error("[MESSAGE] export json data is not found.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }


            // 格納データをファイルコピー&格納
            String companyPath = tmpStorePath + System.IO.Path.DirectorySeparatorChar + expData.COMPANY_CODE;
            String shipPath = companyPath + System.IO.Path.DirectorySeparatorChar + expData.SHIP_CODE;
            try
            {
                // COMPANY_CODE and SHIP_CODE come from inside the zip and become folder names, so
                // both resulting folders must lie under the store folder. A code such as ..\x
                // resolves outside it, and the file is refused before any folder is created.
                if (!_IsUnderDirectory(tmpStorePath, companyPath) || !_IsUnderDirectory(tmpStorePath, shipPath))
                {
                    _logger.Error("[MESSAGE] invalid store path " + shipPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // CreateDirectory does nothing for a folder that already exists and creates
                // missing parents, so the store folder itself need not exist beforehand.
                System.IO.Directory.CreateDirectory(companyPath);
                System.IO.Directory.CreateDirectory(shipPath);
                String copyPath = shipPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(aFilePath);

                // A file with the same name already registered for this company and ship makes the
                // call fail without copying or inserting anything, so a zip name can be registered
                // only once per ship folder.
                if (System.IO.File.Exists(copyPath))
                {
                    _logger.Error("[MESSAGE] already exist file " + copyPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                switch (aDirection)
                {
                    case DataDirection.ToHQS:
                    case DataDirection.ToDALTETEC:
                        // File.Copy without overwrite, so a copy error goes to the catch below and
                        // the call returns false. SEND_TRY_COUNT starts at 0, and UpdateDataStatus
                        // adds one for each later SendRetry.
                        System.IO.File.Copy(aFilePath, copyPath);
                        expData.SEND_TRY_COUNT = 0;
                        expData.STATUS = DataStatus.Export;
                        break;
                    case DataDirection.FromHQS:
                    case DataDirection.FromDALTETEC:
                        System.IO.File.Copy(aFilePath, copyPath);
                        expData.STATUS = DataStatus.Received;
                        break;
                }
                expData.DIRECTION = aDirection;
                // Stores the path relative to mDBPath by cutting off the base and one separator.
                // With mDBPath D:\db, D:\db\Export\C1\S1\a.zip becomes Export\C1\S1\a.zip. The
                // other methods join mDBPath back on before they touch the file.
                expData.FILE_PATH = copyPath.Replace(mDBPath + System.IO.Path.DirectorySeparatorChar, "");
                var ret = _AddExchangeData(expData);
                // When _AddExchangeData returns false, the copied file is deleted again.
                if (!ret)
                {
                    System.IO.File.Delete(copyPath);
                }
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during RegistImportData() processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
            }
            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return false;
        }

        /// <summary>
        /// 交換オーダーデータ登録
        /// </summary>
        /// <param name="aOrderExchangeData">交換オーダーデータ</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean RegistOrderExchangeData(OrderExchangeData aOrderExchangeData)
        {
            // Registers an order file. On input FILE_PATH is the absolute source path. The file is
            // copied into a per-order folder under SPICS_ORDER, named by ORDER_ID below the
            // company and ship folders, and FILE_PATH is rewritten relative to mDBPath before the
            // record is upserted. aOrderExchangeData is changed in place, so the caller sees the
            // new status and path.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            String tmpStorePath = "";
            // ToSupplier uses Export and also requires the OK and NG folders; FromSupplier uses
            // Import. Any other direction returns false before any folder is created.
            switch (aOrderExchangeData.DIRECTION)
            {
                case DataDirection.ToSupplier:
                    if ((mExportStorePath == null) || (mExportSuccessStorePath == null) || (mExportFailStorePath == null))
                    {
                        _logger.Error("[MESSAGE] Export path is not setting.");
                        _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                        return false;
                    }
                    tmpStorePath = mExportStorePath;
                    break;
                case DataDirection.FromSupplier:
                    if (mImportStorePath == null)
                    {
                        _logger.Error("[MESSAGE] Import path is not setting.");
                        _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                        return false;
                    }
                    tmpStorePath = mImportStorePath;
                    break;
                default:
                    _logger.Error("[MESSAGE] Invalid direction " + aOrderExchangeData.DIRECTION.ToString());
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
            }

            // 格納データをファイルコピー&格納
            String companyPath = tmpStorePath + System.IO.Path.DirectorySeparatorChar + aOrderExchangeData.COMPANY_CODE;
            String shipPath = companyPath + System.IO.Path.DirectorySeparatorChar + aOrderExchangeData.SHIP_CODE;
            String orderPath = shipPath + System.IO.Path.DirectorySeparatorChar + "SPICS_ORDER";
            String orderIdPath = orderPath + System.IO.Path.DirectorySeparatorChar + aOrderExchangeData.ORDER_ID;
            try
            {
                // Creates the folder chain down to the per-order folder. Folders that already
                // exist are kept as they are.
                System.IO.Directory.CreateDirectory(companyPath);
                System.IO.Directory.CreateDirectory(shipPath);
                System.IO.Directory.CreateDirectory(orderPath);
                System.IO.Directory.CreateDirectory(orderIdPath);
                String copyPath = orderIdPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(aOrderExchangeData.FILE_PATH);

                // A name clash does not fail the call. The new copy gets the current local time
                // inserted before the extension, so order.pdf becomes order_yyyyMMddHHmmss.pdf
                // with those fields filled in. A second clash within the same second would make
                // the copy throw into the catch below.
                if (System.IO.File.Exists(copyPath))
                {
                    copyPath = orderIdPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileNameWithoutExtension(aOrderExchangeData.FILE_PATH) +
                               "_" + System.DateTime.Now.ToString("yyyyMMddHHmmss") + System.IO.Path.GetExtension(aOrderExchangeData.FILE_PATH);
                    _logger.Error("[MESSAGE] already exist file, rename " + copyPath);
                }

                switch (aOrderExchangeData.DIRECTION)
                {
                    case DataDirection.ToSupplier:
                        // Outbound orders start with a try count of zero and status Export.
                        // Inbound ones are marked Received.
                        System.IO.File.Copy(aOrderExchangeData.FILE_PATH, copyPath);
                        aOrderExchangeData.SEND_TRY_COUNT = 0;
                        aOrderExchangeData.STATUS = DataStatus.Export;
                        break;
                    case DataDirection.FromSupplier:
                        System.IO.File.Copy(aOrderExchangeData.FILE_PATH, copyPath);
                        aOrderExchangeData.STATUS = DataStatus.Received;
                        break;
                }
                // From here on FILE_PATH means the stored copy relative to mDBPath, for example
                // Export\C1\S1\SPICS_ORDER\<ORDER_ID>\order.pdf.
                aOrderExchangeData.FILE_PATH = copyPath.Replace(mDBPath + System.IO.Path.DirectorySeparatorChar, "");
                var ret = _AddOrderExchangeData(aOrderExchangeData);
                // When the write fails, the copy and its per-order folder are removed. The
                // non-recursive Directory.Delete succeeds only when that folder holds nothing
                // else; otherwise it throws into the catch below.
                if (!ret)
                {
                    System.IO.File.Delete(copyPath);
                    System.IO.Directory.Delete(orderIdPath);
                }
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during RegistImportData() processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
            }
            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return false;
        }

        /// <summary>
        /// 傭船社員運航日誌データ登録
        /// </summary>
        /// <param name="aFilePath">エクセルファイルパス</param>
        /// <param name="aCompanyCode">会社コード</param>
        /// <param name="aShipCode">船コード</param>
        /// <param name="aRecvDate">受信日</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean RegistCharteredAblogData(string aFilePath, string aCompanyCode, string aShipCode, DateTime aRecvDate)
        {
            // Registers an Excel log file as a received chartered log record. EXECUTE_DATE is read
            // from a cell of the sheet, the file is copied below Import under company and ship
            // subfolders with the receive time in its name, and a new record with a generated ID
            // is inserted.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            String tmpStorePath = "";
            if (mImportStorePath == null)
            {
                _logger.Error("[MESSAGE] Import path is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            tmpStorePath = mImportStorePath;
            // Starting value that is replaced once the sheet cell has been read. Every read error
            // returns false, so a record that does get registered always carries the date from the
            // sheet.
            string executeDate = aRecvDate.ToString("yyyy/MM/dd HH:mm:ss");

            try
            {
                // エクセル読み込み
                using (var stream = System.IO.File.Open(aFilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read))
                {
                    // Auto-detect format, supports:
                    //  - Binary Excel files (2.0-2003 format; *.xls)
                    //  - OpenXml Excel files (2007 format; *.xlsx, *.xlsb)
                    IExcelDataReader reader;
                    // The extension test is case-sensitive, so a name ending in .XLSX is refused.
                    // ExcelReaderFactory.CreateReader then works out from the content whether the
                    // file is binary or OpenXml.
                    if (aFilePath.EndsWith(".xls") || aFilePath.EndsWith(".xlsx") || aFilePath.EndsWith(".xlsb"))
                    {
                        reader = ExcelReaderFactory.CreateReader(stream, new ExcelReaderConfiguration());
                    }
                    else
                    {
                        _logger.Error("[MESSAGE] not support excel file " + aFilePath);
                        _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                        return false;
                    }

                    // AsDataSet loads every sheet. The sheet named ABSTRACT DECK LOG is required,
                    // and if it is missing the call returns false.
                    var dataTable = reader.AsDataSet().Tables["ABSTRACT DECK LOG"];
                    if (dataTable == null)
                    {
                        _logger.Error("[MESSAGE] not found [ABSTRACT DECK LOG] sheet " + aFilePath);
                        _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                        return false;
                    }

                    // Reads the cell at zero-based row 2, column 48 and casts it to DateTime. A
                    // missing row or column, an empty cell or a value that is not a date throws,
                    // and the catch below reports that as a failure.
                    DateTime timeData = (DateTime)dataTable.Rows[2][48];
                    executeDate = timeData.ToString("yyyy/MM/dd HH:mm:ss");

                    reader.Close();
                }
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during excel file processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            // 交換データ作成
            ExchangeData expData = new ExchangeData();
            // The ID is a new GUID followed by the company code, the ship code and _CHR, for
            // example <guid>_C1_S1_CHR, so it is new on every call and does not depend on the
            // file's content.
            expData.ID = Guid.NewGuid().ToString() + "_" + aCompanyCode + "_" + aShipCode + "_CHR";
            expData.COMPANY_CODE = aCompanyCode;
            expData.SHIP_CODE = aShipCode;
            expData.SYSTEM_NO = (int)CmaxsSystemNo.CMAXS_CHARTERED_ABLOG;
            expData.EXECUTE_DATE = executeDate;

            // 格納データをファイルコピー&格納
            String companyPath = tmpStorePath + System.IO.Path.DirectorySeparatorChar + expData.COMPANY_CODE;
            String shipPath = companyPath + System.IO.Path.DirectorySeparatorChar + expData.SHIP_CODE;
            try
            {
                System.IO.Directory.CreateDirectory(companyPath);
                System.IO.Directory.CreateDirectory(shipPath);

                // Appends the receive time to the file name: log.xlsx becomes
                // log_yyyyMMdd_HHmmss.xlsx with those fields filled in. A second receipt of the
                // same file name within the same second is refused by the check below.
                string dateBuf = aRecvDate.ToString("yyyyMMdd_HHmmss");
                String copyPath = shipPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileNameWithoutExtension(aFilePath) +
                               "_" + dateBuf + System.IO.Path.GetExtension(aFilePath);

                if (System.IO.File.Exists(copyPath))
                {
                    _logger.Error("[MESSAGE] already exist file " + copyPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                System.IO.File.Copy(aFilePath, copyPath);
                // Status Received together with the chartered log system number makes the record
                // visible to GetAblogImportData when it is called with aChartered true.
                expData.STATUS = DataStatus.Received;
                expData.DIRECTION = DataDirection.FromDALTETEC;
                expData.FILE_PATH = copyPath.Replace(mDBPath + System.IO.Path.DirectorySeparatorChar, "");
                var ret = _AddExchangeData(expData);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during RegistImportData() processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
            }
            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return false;
        }

        /// <summary>
        /// 交換データ状態を更新
        /// </summary>
        /// <param name="aID">交換データのID</param>
        /// <param name="aStatus">更新後のステータス</param>
        /// <param name="aNewPath">配置先の新ファイル名</param>
        /// <returns>更新結果(TRUE/FALSE)</returns>
        public Boolean UpdateDataStatus(string aID, DataStatus aStatus, string aNewPath = null)
        {
            // Loads the record by its string ID, sets the new status, stamps PROCESS_DATE with the
            // local time and, when aNewPath is given, stores that path relative to mDBPath.
            // Returns false without logging when the ID is not found.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> col = db.GetCollection<ExchangeData>("ExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // 交換データ読み込み
                var exchangeData = col.FindOne(x => x.ID == aID);
                if (exchangeData == null)
                {
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // Only SendRetry counts attempts: a record at SEND_TRY_COUNT 2 moves to 3. Moving
                // to any other status leaves the count as it was.
                if (aStatus == DataStatus.SendRetry)
                {
                    exchangeData.SEND_TRY_COUNT++;
                }

                exchangeData.STATUS = aStatus;
                // Resetting PROCESS_DATE on every change means GarbageCollectionList measures a
                // record's age from its latest status change.
                exchangeData.PROCESS_DATE = System.DateTime.Now;
                // aNewPath is an absolute path inside mDBPath. The base and one separator are cut
                // off, as during registration, so the stored value stays relative.
                if (aNewPath != null)
                {
                    exchangeData.FILE_PATH = aNewPath.Replace(mDBPath + System.IO.Path.DirectorySeparatorChar, "");
                }

                // Writes back the whole document. Update's own return value is not checked, so the
                // method returns true once the record was found.
                col.Update(exchangeData);

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return true;
            }
        }

        /// <summary>
        /// 交換オーダーデータ状態を更新
        /// </summary>
        /// <param name="aID">交換データのID</param>
        /// <param name="aStatus">更新後のステータス</param>
        /// <param name="aNewPath">配置先の新ファイル名</param>
        /// <returns>更新結果(TRUE/FALSE)</returns>
        public Boolean UpdateOrderDataStatus(int aID, DataStatus aStatus, string aNewPath = null)
        {
            // Same steps as UpdateDataStatus, including the SendRetry count and the PROCESS_DATE
            // reset, but for the OrderExchangeData collection, keyed by an int ID.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<OrderExchangeData> col = db.GetCollection<OrderExchangeData>("OrderExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // 交換オーダーデータ読み込み
                var exchangeData = col.FindOne(x => x.ID == aID);
                if (exchangeData == null)
                {
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                if (aStatus == DataStatus.SendRetry)
                {
                    exchangeData.SEND_TRY_COUNT++;
                }

                exchangeData.STATUS = aStatus;
                exchangeData.PROCESS_DATE = System.DateTime.Now;
                if (aNewPath != null)
                {
                    exchangeData.FILE_PATH = aNewPath.Replace(mDBPath + System.IO.Path.DirectorySeparatorChar, "");
                }

                col.Update(exchangeData);

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return true;
            }
        }

        /// <summary>
        /// 交換データを取得する
        /// </summary>
        /// <param name="aID">交換データのID</param>
        /// <returns>交換データ(見つからない場合はnull)</returns>
        public ExchangeData GetData(string aID)
        {
            // Looks up an exchange record by its string ID. Returns null when no record matches or
            // Initialize has not run. The result methods use it to find the file before they move
            // it.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<ExchangeData> col = db.GetCollection<ExchangeData>("ExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 交換データ読み込み
                var exchangeData = col.FindOne(x => x.ID == aID);

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return exchangeData;
            }
        }

        /// <summary>
        /// 交換オーダー交換データを取得する
        /// </summary>
        /// <param name="aID">交換データのID</param>
        /// <returns>交換データ(見つからない場合はnull)</returns>
        public OrderExchangeData GetOrderData(int aID)
        {
            // Looks up an order record by its int ID. RegistOrderExportResult and
            // RegistOrderImportResult use it to find the stored file and its ORDER_ID.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<OrderExchangeData> col = db.GetCollection<OrderExchangeData>("OrderExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 交換データ読み込み
                var exchangeData = col.FindOne(x => x.ID == aID);

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return exchangeData;
            }
        }

        /// <summary>
        /// 交換オーダー交換データを取得する
        /// </summary>
        /// <param name="aOrderID">オーダー番号</param>
        /// <param name="aDirection">送受信区分</param>
        /// <returns>交換データ(見つからない場合はnull)</returns>
        public OrderExchangeData GetOrderData(string aOrderID, DataDirection aDirection)
        {
            // Looks up an order record by ORDER_ID together with direction. FindOne returns the
            // first match when more than one record has this ORDER_ID and direction.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<OrderExchangeData> col = db.GetCollection<OrderExchangeData>("OrderExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 交換データ読み込み
                var exchangeData = col.FindOne(x => x.ORDER_ID.Equals(aOrderID) && (x.DIRECTION == aDirection));

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return exchangeData;
            }
        }

        /// <summary>
        /// 交換オーダー交換データを取得する
        /// </summary>
        /// <param name="aCompanyCode">受信先会社コード</param>
        /// <param name="aShipCode">受信先船コード</param>
        /// <param name="aRequisitionID">依頼書番号</param>
        /// <param name="aDirection">送受信区分</param>
        /// <returns>交換データ(見つからない場合はnull)</returns>
        public OrderExchangeData GetOrderProgress(
            string aCompanyCode, string aShipCode, 
            string aRequisitionID, DataDirection aDirection)
        {
            // Matches company, ship, requisition number and direction, without a department filter
            // and without sorting. When several records match, the first one found is returned,
            // which is not necessarily the newest. GetDataFromSuppliers sorts by PROCESS_DATE
            // instead.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<OrderExchangeData> col = db.GetCollection<OrderExchangeData>("OrderExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 交換データ読み込み
                var exchangeData = col.FindOne(x => x.COMPANY_CODE.Equals(aCompanyCode) &&
                                                    x.SHIP_CODE.Equals(aShipCode) &&
                                                    x.REQUISITION_NO.Equals(aRequisitionID) &&
                                                    (x.DIRECTION == aDirection)
                                                    );

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return exchangeData;
            }
        }

        /// <summary>
        /// 交換オーダー交換データを取得する(船HQ)
        /// 部門・船舶はすべて上り、タグ12(オーダータイプ)指定必須
        /// タグ47(依頼書番号)指定すると対応するデータが取得(更新用)
        /// 依頼書番号は送られてこない場合があるため、交換オーダー番号含めパースが必要)
        /// 無くても取得可能(新規登録)
        /// </summary>
        /// <param name="aCompanyCode">受信先会社コード</param>
        /// <param name="aShipCode">受信先船コード</param>
        /// <param name="aRequisitionID">依頼書番号</param>
        /// <param name="aOrderType">受注タイプ</param>
        /// <param name="aDirection">送受信区分</param>
        /// <returns>交換データ(見つからない場合はnull)</returns>
        public OrderExchangeData GetDataFromSuppliers(
            string aCompanyCode, string aShipCode, string aDeptCode, string aRequisitionID,
            OrderType aOrderType, DataDirection aDirection)
        {
            // Filters on company, ship, department, direction, order type and requisition number,
            // sorts the matches by PROCESS_DATE with the newest first and returns only the first.
            // The most recently written record for a requisition therefore wins, and no match
            // gives null.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<OrderExchangeData> col = db.GetCollection<OrderExchangeData>("OrderExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 交換データ読み込み
                var lst = col.Query().Where(x => x.COMPANY_CODE.Equals(aCompanyCode) &&
                                                    x.SHIP_CODE.Equals(aShipCode) &&
                                                    x.DEPT_CODE.Equals(aDeptCode) &&
                                                    (x.DIRECTION == aDirection) &&
                                                    (x.ORDER_TYPE == aOrderType) &&
                                                    x.REQUISITION_NO.Equals(aRequisitionID)
                                                    ).OrderByDescending(x => x.PROCESS_DATE).ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                // An empty result is returned as null rather than as an empty list.
                if ((lst == null) || (lst.Count == 0))
                {
                    return null;
                }

                return lst[0];
            }
        }


        /// <summary>
        /// 交換オーダー交換データ一覧取得を取得する(船HQ)
        /// 部門・船舶指定必須
        /// 指定された部門・船舶で取得してきたデータをすべて取得する（受信方向のみ）
        /// </summary>
        /// <param name="aCompanyCode">受信先会社コード</param>
        /// <param name="aShipCode">受信先船コード</param>
        /// <param name="aDeptCode">受信先部門コード</param>
        /// <returns>交換データリスト(見つからない場合はnull)</returns>
        public List<OrderExchangeData> GetDataListFromSuppliers(string aCompanyCode, string aShipCode, string aDeptCode)
        {
            // Returns every inbound order record for the company, ship and department, newest
            // PROCESS_DATE first, whatever its status. An empty result comes back as null, so
            // callers must test for null rather than for a count of zero.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換データコレクションにアクセス
                ILiteCollection<OrderExchangeData> col = db.GetCollection<OrderExchangeData>("OrderExchangeData");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // 交換データ読み込み
                var lst = col.Query().Where(x => x.COMPANY_CODE.Equals(aCompanyCode) &&
                                                    x.SHIP_CODE.Equals(aShipCode) &&
                                                    x.DEPT_CODE.Equals(aDeptCode) &&
                                                    (x.DIRECTION == DataDirection.FromSupplier)
                                                    ).OrderByDescending(x => x.PROCESS_DATE).ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                if ((lst == null) || (lst.Count == 0))
                {
                    return null;
                }

                return lst;
            }
        }


        /// <summary>
        /// 陸側のファイルを送信領域にコピー(タグ32.データ以下XML構造タグ限定)
        /// </summary>
        /// <param name="aFilePath">送受対象の圧縮ファイル名</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean ExportToHQS(string aFilePath)
        {
            // Thin wrapper that registers the zip for sending in the ToHQS direction. All checks,
            // the copy and the insert happen in RegistExchangeData.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            var ret = RegistExchangeData(aFilePath, DataDirection.ToHQS);

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return ret;
        }

        /// <summary>
        /// 陸側のファイルを送信領域にコピー(タグ32.データ以下XML構造タグ限定)
        /// </summary>
        /// <param name="aFilePath">送受対象の圧縮ファイル名</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean ExportToDALTETEC(string aFilePath)
        {
            // Thin wrapper that registers the zip for sending in the ToDALTETEC direction through
            // RegistExchangeData.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            var ret = RegistExchangeData(aFilePath, DataDirection.ToDALTETEC);

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return ret;
        }

        /// <summary>
        /// 交換オーダー送信
        /// </summary>
        public Boolean ExportToSupplier(
            string aCompanyCode, string aCompanyName,
            string aShipCode, string aShipName, string aDeptCode,
            string aRequisitionNo, List<string> aSendToAddress, 
            List<string> aSendCcAddress, string aBody, 
            OrderType aOrderType, string aFilePath)
        {
            // Builds a new outbound order record from the arguments and hands it to
            // RegistOrderExchangeData, which copies aFilePath into the per-order folder under
            // Export and sets status Export. The fresh GUID in ORDER_ID names that per-order
            // folder, so each call gets its own folder.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            OrderExchangeData expData = new OrderExchangeData();
            expData.ID = 0;
            expData.COMPANY_CODE = aCompanyCode;
            expData.COMPANY_NAME = aCompanyName;
            expData.SHIP_CODE = aShipCode;
            expData.SHIP_NAME = aShipName;
            expData.DEPT_CODE = aDeptCode;
            expData.ORDER_ID = Guid.NewGuid().ToString();
            expData.REQUISITION_NO = aRequisitionNo;
            expData.TO_ADDRESS = aSendToAddress;
            expData.CC_ADDRESS = aSendCcAddress;
            expData.MESSAGE_BODY = aBody;
            expData.ORDER_TYPE = aOrderType;
            // aFilePath is the caller's absolute source file. RegistOrderExchangeData replaces
            // FILE_PATH with the relative path of the stored copy.
            expData.FILE_PATH = aFilePath;
            expData.DIRECTION = DataDirection.ToSupplier;


            var ret = RegistOrderExchangeData(expData);

            _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
            return ret;
        }

        /// <summary>
        /// 交換データをエクスポート領域にコピー
        /// </summary>
        /// <param name="aID">交換データID</param>
        /// <param name="aSucceed">資材側優先力連携ツールで正常終了したかどうか</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean RegistExportResult(string aID, Boolean aSucceed)
        {
            // Completes a send. The file named by the record's FILE_PATH is moved from Export into
            // ExportOK or ExportNG under the same company and ship folders, and the record then
            // becomes Sent or SendError with the new path. If a file already exists at the target,
            // the call returns false and changes nothing.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            // The logged text mentions only DBPath, but the call ends here when any of the four
            // paths is null.
            if ((mDBPath == null) ||
                (mExportStorePath == null) || (mExportSuccessStorePath == null) || (mExportFailStorePath == null))
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            // GetData opens and closes its own connection, so no connection is held while the file
            // is moved.
            var exchangeData = this.GetData(aID);
            if (exchangeData == null)
            {
                _logger.Error("[MESSAGE] data is not found " + aID);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            // 格納データをファイルコピー&格納
            String copyPath = null;
            String tmpStorePath = null;
            if (aSucceed)
            {
                tmpStorePath = mExportSuccessStorePath;
            }
            else
            {
                tmpStorePath = mExportFailStorePath;
            }

            String companyPath = tmpStorePath + System.IO.Path.DirectorySeparatorChar + exchangeData.COMPANY_CODE;
            String shipPath = companyPath + System.IO.Path.DirectorySeparatorChar + exchangeData.SHIP_CODE;
            try
            {
                System.IO.Directory.CreateDirectory(companyPath);
                System.IO.Directory.CreateDirectory(shipPath);
                copyPath = shipPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(exchangeData.FILE_PATH);

                // Same clash rule as registration: an existing file with this name in the target
                // ship folder stops the call before the move.
                if (System.IO.File.Exists(copyPath))
                {
                    _logger.Error("[MESSAGE] already exist file " + copyPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // Moves the file rather than copying it, so afterwards it no longer exists in
                // Export. The source is mDBPath joined with the stored relative FILE_PATH.
                System.IO.File.Move(mDBPath + System.IO.Path.DirectorySeparatorChar + exchangeData.FILE_PATH, copyPath);
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during RegistExportResult() processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            // The status update runs only after a successful move. Sent records are later removed
            // by GarbageCollectionList. SendError records are left out of both GetSendRequestList
            // and GarbageCollectionList.
            if (aSucceed)
            {
                var ret = this.UpdateDataStatus(aID, DataStatus.Sent, copyPath);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
            else
            {
                var ret = this.UpdateDataStatus(aID, DataStatus.SendError, copyPath);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
        }

        /// <summary>
        /// 交換オーダーデータをエクスポート領域にコピー
        /// </summary>
        /// <param name="aID">交換データID</param>
        /// <param name="aSucceed">資材側優先力連携ツールで正常終了したかどうか</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean RegistOrderExportResult(int aID, Boolean aSucceed)
        {
            // Order version of RegistExportResult. It moves the file into ExportOK or ExportNG
            // under SPICS_ORDER and the record's ORDER_ID folder, removes the per-order source
            // folder, and sets Sent or SendError on the order record.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if ((mDBPath == null) ||
                (mExportStorePath == null) || (mExportSuccessStorePath == null) || (mExportFailStorePath == null))
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            var exchangeData = this.GetOrderData(aID);
            if (exchangeData == null)
            {
                _logger.Error("[MESSAGE] data is not found " + aID.ToString());
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            // 格納データをファイルコピー&格納
            String copyPath = null;
            String tmpStorePath = null;
            if (aSucceed)
            {
                tmpStorePath = mExportSuccessStorePath;
            }
            else
            {
                tmpStorePath = mExportFailStorePath;
            }

            String companyPath = tmpStorePath + System.IO.Path.DirectorySeparatorChar + exchangeData.COMPANY_CODE;
            String shipPath = companyPath + System.IO.Path.DirectorySeparatorChar + exchangeData.SHIP_CODE;
            String orderPath = shipPath + System.IO.Path.DirectorySeparatorChar + "SPICS_ORDER";
            String orderIdPath = orderPath + System.IO.Path.DirectorySeparatorChar + exchangeData.ORDER_ID;
            try
            {
                System.IO.Directory.CreateDirectory(companyPath);
                System.IO.Directory.CreateDirectory(shipPath);
                System.IO.Directory.CreateDirectory(orderPath);
                System.IO.Directory.CreateDirectory(orderIdPath);
                copyPath = orderIdPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(exchangeData.FILE_PATH);

                // Unlike RegistOrderImportResult, an existing file at the target is not renamed;
                // the call simply returns false.
                if (System.IO.File.Exists(copyPath))
                {
                    _logger.Error("[MESSAGE] already exist file " + copyPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                System.IO.File.Move(mDBPath + System.IO.Path.DirectorySeparatorChar + exchangeData.FILE_PATH, copyPath);
                // GetDirectoryName of the old absolute path is the per-order folder under Export.
                // A non-recursive delete works only on an empty folder, and any exception here
                // goes to the catch below, so the status is then not updated.
                System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(mDBPath + System.IO.Path.DirectorySeparatorChar + exchangeData.FILE_PATH));
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during RegistExportResult() processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            if (aSucceed)
            {
                var ret = this.UpdateOrderDataStatus(aID, DataStatus.Sent, copyPath);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
            else
            {
                var ret = this.UpdateOrderDataStatus(aID, DataStatus.SendError, copyPath);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
        }

        /// <summary>
        /// 交換データをインポート領域にコピー(船側)
        /// </summary>
        /// <param name="aID">交換データID</param>
        /// <param name="aSucceed">資材側優先力連携ツールで正常終了したかどうか(選択列で船側が利用する)</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean RegistImportResult(string aID, Boolean aSucceed)
        {
            // Inbound counterpart of RegistExportResult. It moves the received file from Import
            // into ImportOK or ImportNG depending on aSucceed and sets status Import or
            // ImportError. GarbageCollectionList later removes Import records but not ImportError
            // ones.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if ((mDBPath == null) ||
                (mImportStorePath == null) || (mImportSuccessStorePath == null) || (mImportFailStorePath == null))
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            var exchangeData = this.GetData(aID);
            if (exchangeData == null)
            {
                _logger.Error("[MESSAGE] data is not found " + aID);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            // 格納データをファイルコピー&格納
            String tmpStorePath = null;
            if (aSucceed)
            {
                tmpStorePath = mImportSuccessStorePath;
            }
            else
            {
                tmpStorePath = mImportFailStorePath;
            }

            String companyPath = tmpStorePath + System.IO.Path.DirectorySeparatorChar + exchangeData.COMPANY_CODE;
            String shipPath = companyPath + System.IO.Path.DirectorySeparatorChar + exchangeData.SHIP_CODE;
            try
            {
                System.IO.Directory.CreateDirectory(companyPath);
                System.IO.Directory.CreateDirectory(shipPath);
                String copyPath = shipPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(exchangeData.FILE_PATH);

                // An existing target file ends the call with false, without logging an error and
                // without moving or updating anything.
                if (System.IO.File.Exists(copyPath))
                {
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                // The status update sits inside the try, so an exception from the move skips it
                // and leaves the record with its old status and path.
                System.IO.File.Move(mDBPath + System.IO.Path.DirectorySeparatorChar + exchangeData.FILE_PATH, copyPath);
                if (aSucceed)
                {
                    var ret = this.UpdateDataStatus(aID, DataStatus.Import, copyPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return ret;
                }
                else
                {
                    var ret = this.UpdateDataStatus(aID, DataStatus.ImportError, copyPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return ret;
                }
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during RegistImportResult() processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// 交換オーダーデータをインポート領域にコピー(船側)
        /// </summary>
        /// <param name="aID">交換オーダーデータID</param>
        /// <param name="aSucceed">交換オーダー番号とメール件名とSIMが同じかどうか</param>
        /// <returns>登録結果(TRUE/FALSE)</returns>
        public Boolean RegistOrderImportResult(int aID, Boolean aSucceed)
        {
            // Moves a received order file into ImportOK or ImportNG under SPICS_ORDER and the
            // ORDER_ID folder, then sets Import or ImportError. Unlike the export version, a file
            // already at the target is kept by renaming it, and a failure to remove the source
            // folder is only logged.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if ((mDBPath == null) ||
                (mImportStorePath == null) || (mImportSuccessStorePath == null) || (mImportFailStorePath == null))
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            var exchangeData = this.GetOrderData(aID);
            if (exchangeData == null)
            {
                _logger.Error("[MESSAGE] data is not found " + aID.ToString());
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            // 格納データをファイルコピー&格納
            String tmpStorePath = null;
            if (aSucceed)
            {
                tmpStorePath = mImportSuccessStorePath;
            }
            else
            {
                tmpStorePath = mImportFailStorePath;
            }

            String companyPath = tmpStorePath + System.IO.Path.DirectorySeparatorChar + exchangeData.COMPANY_CODE;
            String shipPath = companyPath + System.IO.Path.DirectorySeparatorChar + exchangeData.SHIP_CODE;
            String orderPath = shipPath + System.IO.Path.DirectorySeparatorChar + "SPICS_ORDER";
            String orderIdPath = orderPath + System.IO.Path.DirectorySeparatorChar + exchangeData.ORDER_ID;
            try
            {
                System.IO.Directory.CreateDirectory(companyPath);
                System.IO.Directory.CreateDirectory(shipPath);
                System.IO.Directory.CreateDirectory(orderPath);
                System.IO.Directory.CreateDirectory(orderIdPath);
                String copyPath = orderIdPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(exchangeData.FILE_PATH);

                if (System.IO.File.Exists(copyPath))
                {
                    // The file already at the target is renamed with this record's PROCESS_DATE
                    // before the extension, for example order.pdf to order_yyyyMMddHHmmss.pdf with
                    // those fields filled in, so the newly moved file takes the plain name.
                    String renamePath = orderIdPath + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileNameWithoutExtension(exchangeData.FILE_PATH) +
                               "_" + exchangeData.PROCESS_DATE.ToString("yyyyMMddHHmmss") + System.IO.Path.GetExtension(exchangeData.FILE_PATH);
                    _logger.Info("[MESSAGE] already exist file, rename " + renamePath);
                    System.IO.File.Move(copyPath, renamePath);
                }

                System.IO.File.Move(mDBPath + System.IO.Path.DirectorySeparatorChar + exchangeData.FILE_PATH, copyPath);
                try
                {
                    // Removes the per-order source folder under Import. An IOException, which
                    // Directory.Delete raises for a folder that still has content, is logged at
                    // info level and does not stop the status update. Other exceptions reach the
                    // outer catch.
                    System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(mDBPath + System.IO.Path.DirectorySeparatorChar + exchangeData.FILE_PATH));
                }
                catch (System.IO.IOException ex)
                {
                    _logger.Info("[MESSAGE] source directory is not deleted " + ex.Message);
                }
                if (aSucceed)
                {
                    var ret = this.UpdateOrderDataStatus(aID, DataStatus.Import, copyPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return ret;
                }
                else
                {
                    var ret = this.UpdateOrderDataStatus(aID, DataStatus.ImportError, copyPath);
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return ret;
                }
            }
            catch (Exception ex)
            {
                _logger.Error("[MESSAGE] An error occurred during RegistImportResult() processing.");
                _logger.Error("[MESSAGE] Exception occurred. Message : " + ex.Message);
                _logger.Error("[TRACE] Exception occurred. StackTrace : " + ex.StackTrace);
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// 交換オーダーメールテンプレート取得
        /// </summary>
        /// <param name="aCompanyCode">会社コード</param>
        /// <returns>交換オーダーメールテンプレート</returns>
        public List<OrderMailTemplate> GetOrderMailTemplate(string aCompanyCode)
        {
            // Returns every template for the company, possibly as an empty list. Null comes back
            // only from the uninitialized check or the collection check.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return null;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換オーダーメールテンプレートにアクセス
                ILiteCollection<OrderMailTemplate> col = db.GetCollection<OrderMailTemplate>("OrderMailTemplate");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return null;
                }

                // データ取得
                var retData = col.Query().Where(x => x.COMPANY_CODE.Equals(aCompanyCode)).ToList();

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return retData;
            }
        }

        /// <summary>
        /// 交換オーダーメールテンプレートを更新
        /// </summary>
        /// <param name="aData">登録データ</param>
        /// <returns>bool</returns>
        public bool UpdateOrderMailTemplate(OrderMailTemplate aData)
        {
            // Upserts the template under the unique ID index and reports true once the write
            // completes, unlike UpdateSendAddress, which passes Upsert's result through.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換オーダーメールテンプレートにアクセス
                ILiteCollection<OrderMailTemplate> col = db.GetCollection<OrderMailTemplate>("OrderMailTemplate");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }
                // The unique index on ID is created on the first call and reused after that, so
                // two templates cannot share an ID value.
                col.EnsureIndex(x => x.ID, true);

                // 保存 (Upsert は新規なら true・更新なら false を返すので、結果は保存できたかどうか)
                col.Upsert(aData);

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return true;
            }
        }

        /// <summary>
        /// 交換オーダーメールテンプレートを削除
        /// </summary>
        /// <param name="aID">削除対象</param>
        /// <returns>削除結果</returns>
        public bool DeleteOrderMailTemplate(int aID)
        {
            // Removes the template with that int key. Returns false when no template had it.
            _logger.Debug("[TRACE] BEGIN : " + MethodBase.GetCurrentMethod().Name);

            if (mDBPath == null)
            {
                _logger.Error("[MESSAGE] DBPath is not setting.");
                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return false;
            }

            using (LiteDatabase db = new LiteDatabase(this._MakeConnectionString()))
            {
                // 交換オーダーメールテンプレートにアクセス
                ILiteCollection<OrderMailTemplate> col = db.GetCollection<OrderMailTemplate>("OrderMailTemplate");
                if (col == null)
                {
                    _logger.Error("[MESSAGE] collection is not found.");
                    _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                    return false;
                }

                bool ret = col.Delete(aID);

                _logger.Debug("[TRACE] END : " + MethodBase.GetCurrentMethod().Name);
                return ret;
            }
        }

        /// <summary>
        /// Creates an instance with every path null. Until Initialize is called, every data method
        /// returns only null or false.
        /// </summary>
        public ExchangeDataAccessor() { }
        #endregion
    }
}
