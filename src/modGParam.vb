Imports System.Data.SqlClient
Module modGParam
    ''' <summary>
    ''' PopupInsert replaces this shared connection with the one returned by OpenConnection and
    ''' closes it when done. Do not expect it to still be open after that dialog.
    ''' </summary>
    Public SqlConn As New SqlConnection '-- Connection SQL Server Database --
    Public SqlPaperConn As New SqlConnection
    Public OleConn As OleDb.OleDbConnection '-- Connection OLE DB --
    ''' <summary>
    ''' PopupInsert passes this to Cls_connection when the form is constructed, so it must be set
    ''' before the dialog is created.
    ''' </summary>
    Public StrConn As String '-- Connection String SQL Server Database --
    Public StrEzyConn As String
    Public MyStrConn As String
    Public StrPaperConn As String
    Public sToForm, sStatusForm As String
    '----- Path Constant -----
    Public inifile As String = My.Application.Info.DirectoryPath() & Trim("\Config.ini")
    Public BackPath As String = My.Application.Info.DirectoryPath() & Trim("\Back\")
    Public ReportPath As String = My.Application.Info.DirectoryPath() & Trim("\Report\")
    Public XMLPath As String = My.Application.Info.DirectoryPath() & Trim("\XMLFile\")
    '----- Connection Constant -----
    Public ConStr() As String
    Public ConStrEX As String = ""
    Public ConStrIM As String = ""
    '----- Config File ------
    Public strsql As String
    Public PassReference, PassCustomer, PasstypeCustomer As String
    Public sDBEX As String = "", sPasswordEX As String = "", sServerEX As String = "", sUserEX As String = ""
    Public sDBIM As String = "", sPasswordIM As String = "", sServerIM As String = "", sUserIM As String = ""
    Public sDBCR As String = "", sPasswordCR As String = "", sServerCR As String = "", sUserCR As String = ""
    Public sServer, sDB, sUser, sUserDB, sPassword As String
    Public smyServer, smyDB, smyUser, smyPassword As String
    Public sDBType() As String 'สถานะประเภท Database : EXPORT , IMPORT , CREDIT
    Public sMailbox() As String 'Identify ผู้ใช้
    Public sPathReport() As String 'สถานะ Path ของ report
    Public sPathBack() As String 'สถานะ Path ของ BACK UP Database
    Public sMargeDoc As String 'ไฟล์ doc ที่มีข้อความ mearge
    Public sDBPapaless As String 'ไฟล์ Paperless
    '-------Customer Information-------------------------
    Public sCusname, sCusaddress, sCusdistrict, sCussubprovince As String
    Public sCusprovince, sCuspostcode, sCuscountry As String
    Public shp_array() As String, con_array() As String
    Public refno, MAWB, HAWB, cat, puchure, detina As String
    '-----Check Copy Shipper and Consignee To others -----
    Public sEntryToCus As Boolean = False
    '-----Check/uncheck shipper and consignee information -----
    Public sFlagshp As Boolean = False
    Public sFlagcon As Boolean = False
    '--- Path In Config file
    Public pathrecv(20), pathsend, pathaudilog, pathprogram, Mailbox, pathschema As String
    Public CMCode As String = "FW04"  'ใส่ค่า Custom Code
    Public audi_flag As Boolean = False
    Public sService_type, c_lineAudilog As Integer
    '*********************** Para for Document *******************
    Public case_send As String
    '*********************** Para for Transaction No **************
    'Import
    Public sReferenceNo As String = "" 'Reference Of Request Data
    Public sReqReferenceNo As String = "" 'Reference Of Request Data
    Public sImpReferenceNo As String = "" 'Reference in Import Entry
    Public sDocReferenceNo As String = "" 'Reference in Import Entry
    Public sImpPrimary As String = "" 'Primary Reference in Import Entry
    Public sPrePrimary As String = "" 'Primary Reference in Import Entry
    Public sCaseCancel As String = "" 'Case ยกเลิกเอกสาร
    Public sOldHAWB As String = "" 'For Case Send Cancel
    Public sFlagErr As Boolean = False 'For Alert Message
    Public sCategory, sDepartureDate As String '-- For catregory and purchure --
    '------ User Login --------
    Public sLoginUser As String = "admin"
    Public sUserName As String = "admin"
    Public sLogin As Boolean = False
    Public sRole As String = ""
    '----Loop price and netweight
    Public sProFlg As Boolean = False
    Public sStrwhereSd As String = "", sStrwhereRv As String = ""
    Public sRepCase As String = ""
    Public sURL As String = "" 'Webservice Link 
    Public sTariff As String = ""
    Public sStat As String = ""
    Public sItem As String = ""
    Public sInvNo As String = ""
    Public sInvDate As String = ""
    Public sGovCode As String = ""
    Public sArrDate As String = ""
    Public sTaxNo As String = ""
    Public sLicnType As String = ""
    Public sQty As String = ""
    Public sQtyU As String = ""
    Public swt As String = ""
    Public swtU As String = ""
    Public sIssue As String = ""
    Public sLicense As String = ""
    Public sMaster As String = "N"
    ''' <summary>
    ''' These are the inputs of PopupInsert: the permit RefNo and the current ItemNo of the item to
    ''' move. After Update, sInsItem holds the new position as entered. After Cancel, it is empty.
    ''' </summary>
    Public sInsRef As String = ""
    Public sInsItem As String = ""
End Module
