Imports System.Data.SqlClient

''' <summary>
''' The MDI parent of every screen. Its Load reads the settings files beside the program before
''' any other form is created, because the forms capture StrConn in their field initializers.
''' </summary>
Public Class MainMenu

    Private Sub MainMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StrConn = ReadConnection(inifile)
        ConStrIM = ReadConnection(My.Application.Info.DirectoryPath() & "\ConfigIM.ini")
        ConStrEX = ReadConnection(My.Application.Info.DirectoryPath() & "\ConfigEX.ini")
        StrEzyConn = ReadConnection(My.Application.Info.DirectoryPath() & "\ConfigRef.ini")
        SqlConn = New SqlConnection(StrConn)
        sURL = My.Settings.DownloadURL
        Try
            Dim Conn As New Cls_connection(StrConn)
            Dim dt As DataTable = Conn.SelectDataset("Select PathAuditLogFile from tblConfig where active = '1'", "tblConfig", SqlConn).Tables("tblConfig")
            If dt.Rows.Count > 0 Then pathaudilog = dt.Rows(0).Item("PathAuditLogFile").ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        OpenChild(New mainscreen)
    End Sub

    ''' <summary>
    ''' One settings file per database, in the format Cls_readconfig reads.
    ''' </summary>
    Private Function ReadConnection(ByVal sFile As String) As String
        Dim cfg As New Cls_readconfig(sFile)
        Return "Data Source=" & cfg.Server & ";Initial Catalog=" & cfg.DB & ";User ID=" & cfg.User & ";Password=" & cfg.Password
    End Function

    Private Sub OpenChild(ByVal frm As Form)
        frm.MdiParent = Me
        frm.Show()
    End Sub

    ''' <summary>
    ''' Each menu item's Tag names the form it opens as an MDI child, in place of the open screens.
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            mnuMainscreen.Click, mnuImpDecl.Click, mnuImportXML.Click, mnuMaster_Autherity.Click, _
            mnuMaster_Broker.Click, mnuMaster_country.Click, mnuMaster_Currency.Click, mnuMaster_Currency_IM.Click, _
            mnuMaster_Customer.Click, mnuMaster_GoodsLocation.Click, mnuMaster_Govtax.Click, mnuMaster_Manager.Click, _
            mnuMaster_Measurement.Click, mnuMaster_PackUnit.Click, mnuMaster_Port.Click, mnuMaster_Product.Click, _
            mnuMaster_ReqFactName.Click, mnuMaster_ResGoods.Click, mnuMaster_Shedno.Click, mnuMaster_Statistic.Click, _
            mnuMaster_Tariff.Click, mnuMaster_Unit.Click, mnuFrm_CanReport.Click, mnuFrm_RestrictedReport.Click, _
            mnuFrm_TransReport.Click, mnuFrm_TransStatusReport.Click, mnuConfig.Click, mnuCompanyconfig.Click, _
            mnuFrmUser.Click, mnuFrmFactory.Click, mnuDw_auditlog.Click
        Try
            CloseAllChildForm()
            OpenChild(CType(Activator.CreateInstance(Type.GetType("RestrictedGoodsPermit." & CStr(sender.Tag))), Form))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Sub CloseAllChildForm()
        For Each MdiForm As Form In Me.MdiChildren
            MdiForm.Close()
        Next
    End Sub

End Class
