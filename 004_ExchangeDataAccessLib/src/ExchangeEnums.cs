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
    }

    /// <summary>
    /// Quotation is 0, so an unset int field reads as Quotation.
    /// </summary>
    public enum OrderType
    {
        Quotation = 0,        
        Order = 1,        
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
