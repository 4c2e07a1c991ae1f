namespace ExchangeDataAccessLib
{
    using System.ComponentModel;

    /// <summary>
    /// Numeric values are likely persisted, so keep existing numbers when adding members.
    /// </summary>
    public enum DataDirection
    {
        ToHQS = 1,
        ToDALTETEC = 2,
        FromHQS = 3,
        FromDALTETEC = 4,
        ToSupplier = 5,
        FromSupplier = 6,

        // SPICS(007) での呼び名。値は呼び出し側のコメントの番号(同じ値の既存メンバーと同じ意味)
        /// <summary>
        /// 本社から本船に出力するデータ (ExportToHQS が登録する値)
        /// </summary>
        HQS_To_DALTETEC = ToHQS,
        /// <summary>
        /// 本船から本社に出力するデータ (ExportToDALTETEC が登録する値)
        /// </summary>
        DALTETEC_To_HQS = ToDALTETEC,
        /// <summary>
        /// 仕入先との発注連携で本船側が受け取るデータ (取り込み状態 Ready/Imported/Failure で読む)
        /// </summary>
        DALTETEC_To_Supplier = FromSupplier,
    }
    /// <summary>
    /// Send steps use 1 to 4 and receive steps start at 21, so a value below 21 marks an outgoing
    /// packet.
    /// </summary>
    public enum DataStatus
    {
        /// <summary>
        /// 타입에 따라 메일 BODY에 자료 기록, 첨부파일 생성 :: 송신
        /// </summary>
        Export = 1,
        /// <summary>
        /// 메일 발송 후 송신
        /// </summary>
        Sent = 2,
        /// <summary>
        /// 메일 재송신 대기 
        /// </summary>
        SendRetry = 3,
        /// <summary>
        /// 메일 송신 오류
        /// </summary>
        SendError = 4,

        /// <summary>
        /// 메일 HEADER를 받은 상태 :: 수신
        /// </summary>
        Received = 21,
        /// <summary>
        /// 타입의 테이블에 가져오기
        /// </summary>
        Import = 22,
        /// <summary>
        /// 테이블의 입력 자료 오류
        /// </summary>
        ImportError = 23,
        /// <summary>
        /// 처리완료 상태
        /// </summary>
        ImportDiscard = 24,

        // SPICS(007) での呼び名
        /// <summary>未送信エクスポートデータ</summary>
        Init = Export,
        /// <summary>再送信中</summary>
        Retry = SendRetry,
        /// <summary>送信失敗</summary>
        Err0 = SendError,
        /// <summary>取り込む準備ができている (受信済み, 21)</summary>
        Ready = Received,
        /// <summary>取り込み済み</summary>
        Imported = Import,
        /// <summary>取り込み失敗</summary>
        Failure = ImportError,
        /// <summary>インポート成功 (本船側 dlgImport_DALTETEC)</summary>
        COMPLETE = Import,
        /// <summary>インポート失敗 (本船側 dlgImport_DALTETEC)</summary>
        FAIL = ImportError,
        /// <summary>インポート成功 (本社側 dlgImport_HQS)</summary>
        Success = Import,
        /// <summary>インポート失敗 (本社側 dlgImport_HQS)</summary>
        Failed = ImportError,
    }

    /// <summary>
    /// Quotation is 0, so an unset int field reads as Quotation.
    /// </summary>
    public enum OrderType
    {
        Quotation = 0,        
        Order = 1,        

        // SPICS(007) での呼び名: 見積タブ(0)/発注タブ(1)
        kind_sales = Quotation,
        kind_order = Order,
    }

    public enum MailProtocol
    {
        /// <summary>
        /// Description text must stay in step with the member name wherever it is shown or parsed.
        /// </summary>
        [Description("Outlook")]
        Outlook = 0,
        [Description("SMTP")]
        SMTP = 1,
        [Description("POP3")]
        POP3 = 2,
        [Description("IMAP4")]
        IMAP4 = 3,
    }
}
