namespace iWechatAssistant
{
    public enum ActivateState
    {
        /// <summary>
        /// Normal is member 0, so a default or unset ActivateState reads as Normal.
        /// </summary>
        Normal,
        Overdue,
        Nonactivated,
        
    };
    public enum ChatMsgType
    {
        ShowOnList,
        ShowOnWeb,
        ShowOnTxtFile,
        ShowOnExcelFile
    };
    public enum DataFilterType
    {
        /// <summary>
        /// The first five members have the same names and order as in WebDataType, so they share
        /// values 0 to 4. Value 5 means OnlyListTitle here and GetNewsBottom there. Reordering
        /// either enum breaks any cast between them.
        /// </summary>
        Normal,
        GetNews,
        Search,
        TimeLocate,
        GetContextNews,//view msg context ,up and down slider .
        OnlyListTitle,
    };
    public enum ExportRange
    {
        All,
        Head,
        Middle,
        Tail
    };

    /// <summary>
    /// Copy states take values 0 to 2 and export states take 3 to 5. Inserting a member shifts
    /// every later value.
    /// </summary>
    public enum ExportStatus
    {
        /// <summary>
        /// 复制中.
        /// </summary>
        Copying,
        /// <summary>
        /// 复制成功.
        /// </summary>
        CopySuccess,
        /// <summary>
        /// 复制出错.
        /// </summary>
        CopyFailure,

        Exporting,
        ExportSuccess,
        ExportFailure
    };

    public enum ExportType
    {
        None,
        /// <summary>
        /// 导出为txt文件.
        /// </summary>
        Txt,
        /// <summary>
        /// 导出为Excel文件.
        /// </summary>
        Excel,
        /// <summary>
        /// 导出为CSV格式文件.
        /// </summary>
        CSV,
        /// <summary>
        /// 导出至txt
        /// </summary>
        ExportToTxt,
        /// <summary>
        /// 导出至html
        /// </summary>
        ExportToHtml,
        /// <summary>
        /// 导出至excel
        /// </summary>
        ExportToExcel,
        /// <summary>
        /// 导出至picture
        /// </summary>
        ExportToPicture,
        /// <summary>
        /// 导出至video
        /// </summary>
        ExportToVideo,
        /// <summary>
        /// 导出至voice
        /// </summary>
        ExportToVoice = 10,
        /// <summary>
        /// 导出至picture,video,voice,html
        /// </summary>
        ExportToAll
    };
    public enum IMHtmlNodeType
    {
        IMHtmlNode_Text,
        IMHtmlNode_Image,
        IMHtmlNode_Voice,
        IMHtmlNode_Media,
        IMHtmlNode_Video,
        //SysTip
        IMHtmlNode_SystemTip,
        IMHtmlNode_MergerForwarding,
        IMHtmlNode_DocumentMessage
    };
    public enum MViewType
    {
        Welcome = 0, //欢迎界面.
        WechatList,  //联系人列表
        ShowTalke,    //聊天内容
        Loading,        //正在加载进程
        Accredit
    };
    public enum MediaType
    {
        Picture,
        Voice,
        Video,
        Document,
    };
    public enum SociaChatType
    {
        /// <summary>
        /// These values are set explicitly and are not in numeric order. Empty is 0, so
        /// default(SociaChatType) is Empty.
        /// </summary>
        Empty = 0,
        Text = 1,
        Picture = 3,
        Voice = 34,
        NameCard = 42,
        Video = 43,
        Location = 48,
        webpage = 49,
        VideoConnected = 50,
        /// <summary>
        /// 1000 sits out of sequence among the lower values, so it must be kept explicit.
        /// </summary>
        SystemMessages = 1000,
        SmallVideo = 62,
        SpecialExpression = 47,
        File = 4,
        WebPageText = 496,
        WebPageDoc = 497,
        WebPageXls = 498,
        WebPagePPT = 499,
        WebPageProgram = 500,
        WebPageVideo = 501,
        WebPageGroup = 502,
        WebPagePDF = 503,
        WebPageApk = 504,
        WebPageRefer = 507,
        WebPageView = 553,
        WebPageOfficial = 554
    };
    public enum SortType
    {
        ASC,
        DESC
    };
    public enum WebDataType
    {
        Normal,
        GetNews,
        Search,
        TimeLocate,
        GetContextNews,//view msg context ,up and down slider .
        GetNewsBottom,
    };
    
}
