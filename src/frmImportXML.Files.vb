' Imports a customs declaration from a chosen .xml file or .zip package into the two list views,
' then saves the previewed rows to SQL Server under a new reference number. Import first copies
' the chosen file into a Back folder beside it. A zip is unpacked into a sibling folder, its TEM
' file supplies the declaration number, and each remaining xml goes through ReadXMLS with that
' number. Save reads the counter from tblRunning and writes header and detail rows through
' parameterized commands. It advances the counter only afterwards, and on any failure deletes the
' rows written under the new reference. The form fields sCase, Pre_Running, Pre_carrier, SqlConn
' and BackPath carry state between these methods.
Imports System.Data.OleDb
Imports System.Xml
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Data.SqlClient


Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

#Region " Upzip NET "
    ''' <summary>
    ''' Extracts the zip at path through the Windows shell's folder view of the archive, then
    ''' deletes the zip itself, so a caller that needs the archive must copy it first, as
    ''' btImport_Click does into Back.
    ''' </summary>
    Public Sub UnZip(ByVal path As String, ByVal distinationPath As String)
        Dim shell As Shell32.Shell = New Shell32.ShellClass
        Dim fdrDist, fdrSource As Shell32.Folder

        ' The destination is created first so the shell has an existing folder to copy into.
        If Not System.IO.Directory.Exists(distinationPath) Then
            System.IO.Directory.CreateDirectory(distinationPath)
        End If

        fdrDist = shell.NameSpace(distinationPath)
        fdrSource = shell.NameSpace(path)
        ' Option 4 suppresses the shell's progress dialog.
        fdrDist.CopyHere(fdrSource.Items, 4)

        Kill(path)
    End Sub
#End Region

    ''' <summary>
    ''' Scans FPath for xml files named TEM..., strips each one's root namespace, reads its
    ''' DeclarationNumber and deletes the file. With several TEM files or nodes the last value read
    ''' is returned; with none it returns "".
    ''' </summary>
    Private Function readTEM(ByVal FPath As String) As String
        Dim bChk As Boolean = True
        Dim path, FnImport As String
        Dim xPath As String = txPathSource.Text
        Dim sName_file As String = ""
        Dim strPath As String = FPath & "\"

        Dim xn As XmlNode, xs As XmlNodeList, xd As XmlDocument
        Dim c As Integer = 0
        Dim str_case As String = ""
        Dim xW1, xW2, xW3 As String

        Dim pref As String = ""
        Dim numf As String = ""
        Dim refnum As String = ""
        Dim str_r As Integer

        xW1 = ""
        xW2 = ""
        xW3 = ""

        pref = ""
        numf = ""
        refnum = ""

        FnImport = strPath & "*.xml"
        path = strPath
        Dim f As String() = Directory.GetFiles(path, "*.xml")
        Dim fileName As String = ""
        For Each fName As String In f

            fileName = fName

            Dim str_type As String = ""
            ' The first three characters of the bare file name.
            str_type = Mid(System.IO.Path.GetFileName(fileName), 1, 3)

            ' The prefix test ignores case, so "tem_001.xml" qualifies as well as "TEM_001.xml".
            If UCase(str_type) = "TEM" Then
                '------------------- Check Size ------------------------
                checkFileSpace(fileName, strPath)


                '---------------------- Read Xml --------------------------

                '--------------------- Genaral --------------------------
                xd = New XmlDocument
                xd.Load(fileName)

                '--------------------- Read Data ----------------------
                xs = xd.SelectNodes("/TEMS_Exchange")

                If xs.Count > 0 Then
                    For Each xn In xs
                        refnum = xn.Item("DeclarationNumber").InnerText
                    Next
                End If


                ' Deleting the TEM file keeps it out of btImport_Click's later loop over the
                ' package's xml files.
                Kill(fileName)

                FileClose(c)



            End If

        Next




        Return refnum

    End Function
    Private Sub Setdata_new()
        Try
            Dim strFil As String = ""

            Dim str_refer As String
            Dim str_com As String


            SqlConn = Conn.OpenConnection("")
            ' Only the active CGOODSRPT counter row is read; its running and CR_Code values build
            ' the next reference in btSave_Click.
            Dim SQLCrud As String = "Select * from tblRunning where flag = '1' and MessageName = 'CGOODSRPT' and active = '1'"
            str_com = "select * from tblCompany"
            str_refer = "select * from tblConfig where active = '1'"


            ds = Conn.SelectDataset(SQLCrud, "tblRunning", SqlConn)
            dt = ds.Tables("tblRunning")

            ' When several rows match, the last one's values stay. When none match, both fields
            ' keep their previous values, which is why btSave_Click clears Pre_carrier before
            ' calling.
            For Each dr In dt.Rows
                Pre_Running = CInt(dr("running").ToString)
                Pre_carrier = dr("CR_Code").ToString
            Next


            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' The error is swallowed after closing, so a caller only sees the failure as
            ' Pre_carrier left empty.
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

    Private Function FullZeroRunning(ByVal str_running As String) As String
        Dim cntLen As Integer
        Dim str As String = ""
        cntLen = Len(str_running)

        ' Left-pads to nine characters, e.g. "42" gives "000000042". A value longer than nine
        ' characters gives Space a negative count, which throws.
        str = Space(9 - cntLen).Replace(" ", "0") & str_running


        Return str
    End Function
    ''' <summary>
    ''' Rewrites strfile through Test.xml in pathFile, replacing the TEMS_Exchange opening tag with a
    ''' bare tag so its namespace is dropped and "/TEMS_Exchange" matches.
    ''' </summary>
    Private Sub checkFileSpace(ByVal strfile As String, ByVal pathFile As String)
        Dim objWrite As New Cls_WriteFile
        ' Test.xml lives in the same folder and is appended to when it exists, so it must not be
        ' present before the call.
        Dim sPath As String = pathFile & "Test.xml"
        Dim nFileNum As Short = FreeFile()
        Dim str As String
        Dim nStart As Integer

        FileOpen(nFileNum, strfile, OpenMode.Input, OpenAccess.Read)
        While Not EOF(nFileNum)
            str = LineInput(nFileNum)
            nStart = InStr(str, "<TEMS_Exchange", CompareMethod.Text)
            If nStart > 0 Then
                ' Text before the tag is kept and the tag up to its first ">" is replaced, e.g.
                ' "<TEMS_Exchange xmlns=...>" becomes "<TEMS_Exchange>". The closing
                ' "</TEMS_Exchange>" does not contain "<TEMS_Exchange" and passes unchanged.
                str = Mid(str, 1, nStart - 1) & "<TEMS_Exchange>" & Mid(str, InStr(nStart, str, ">", CompareMethod.Text) + 1)
            End If
            If System.IO.File.Exists(sPath) = True Then
                objWrite.AppendLog(sPath, str)
            Else
                objWrite.WriteLog(sPath, str)
            End If
        End While
        FileClose(nFileNum)

        ' The original is removed first because Rename fails when the target name already exists.
        Kill(strfile)
        Rename(sPath, strfile)
    End Sub
    ''' <summary>
    ''' Rewrites a declaration file through Test.xml, replacing the start of any line with a
    ''' CustomsImportDeclaration or CustomsExportDeclaration tag by the bare tag. It records IM or
    ''' EX in the form field sCase, and keeps the rewritten file only when one of those roots
    ''' appeared.
    ''' </summary>
    Private Sub checkFileT(ByVal strfile As String, ByVal pathFile As String)
        Dim sPath, pathNew As String

        Dim objWrite As New Cls_WriteFile
        Dim nFileNum As Short

        sPath = pathFile & "Test.xml"
        Dim nShow, c As Integer
        Dim str, xCust As String
        c = 0

        '-----------------------------read---------------

        If System.IO.File.Exists(strfile) = True Then

            nFileNum = FreeFile()
            FileOpen(nFileNum, strfile, OpenMode.Input, OpenAccess.Read)
            sCase = ""
            While Not EOF(nFileNum)
                str = LineInput(nFileNum)
                nShow = 0
                xCust = ""

                If InStr(str, "<CustomsImportDeclaration", CompareMethod.Text) > 0 Then
                    nShow = InStr(str, ">", CompareMethod.Text)
                    ' xCust runs from the line start to the first ">", e.g.
                    ' "<CustomsExportDeclaration xmlns=...>" is replaced by
                    ' "<CustomsExportDeclaration>".
                    xCust = Mid(str, 1, nShow)
                    str = str.Replace(xCust, "<CustomsImportDeclaration>")
                End If

                If InStr(str, "<CustomsExportDeclaration", CompareMethod.Text) > 0 Then
                    nShow = InStr(str, ">", CompareMethod.Text)
                    xCust = Mid(str, 1, nShow)
                    str = str.Replace(xCust, "<CustomsExportDeclaration>")
                End If


                ' sCase keeps the type from the last line read that names a root tag, normally the
                ' closing root tag.
                c = InStr(str, "CustomsImportDeclaration", CompareMethod.Text)

                If c > 0 Then
                    sCase = "IM"
                Else
                    c = InStr(str, "CustomsExportDeclaration", CompareMethod.Text)
                    If c > 0 Then
                        sCase = "EX"
                    End If
                End If

                If System.IO.File.Exists(sPath) = True Then
                    objWrite.AppendLog(sPath, str)
                Else
                    objWrite.WriteLog(sPath, str)
                End If

            End While

            FileClose(nFileNum)

        End If
        Kill(strfile)

        ' A file that never named a declaration root is deleted together with its copy, so it no
        ' longer exists afterwards.
        If sCase <> "" Then
            Rename(sPath, strfile)
        Else
            Kill(sPath)
        End If


        FileClose(nFileNum)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open File"
        OPFile.Filter = "All files (*.*)|*.*"

        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        OPFile.FileName = ""
        ' Only an OK result changes the path box; cancelling keeps the previous path.
        If OPFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txPathSource.Text = OPFile.FileName
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the chosen file's extension: zip and xml are imported as described above, and
    ''' any other extension clears the lists and does nothing more.
    ''' </summary>
    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click
        sCase = ""

        lsDeclControl.Items.Clear()
        lsDeclDetail.Items.Clear()

        Dim bChk As Boolean = True
        Dim path, FnImport, PathFile, pathBack As String
        Dim sName_file As String = ""
        Dim sPath As String
        Dim strTemp() As String
        Dim Sheet_Name As String
        Dim FileNameOld, FileNameNew As String
        Dim cntStr As Integer
        Dim sFileData, sFileProduct As String
        Dim str_fname As String

        Dim blCheckFileData As Boolean

        Dim xType As String

        path = txPathSource.Text
        ' A blank path exits before the Back folder or any file is touched.
        If Trim(path) = "" Then Exit Sub
        sPath = ""
        Dim declarCode As String = ""
        cntStr = 0
        str_fname = ""


        FileNameOld = ""
        FileNameNew = ""
        Dim pathNote As String

        sFileData = ""
        sFileProduct = ""
        xType = ""

        blCheckFileData = False

        '------------------read and create temp ----------------

        ' The file name, from a "\" path or a "/" one as the file dialog gives under Mono; sPath
        ' keeps the folder with its trailing separator.
        str_fname = System.IO.Path.GetFileName(path)
        sPath = path.Replace(str_fname, "")


        ' Mid is 1-based and LastIndexOf 0-based, so +2 lands just after the dot. For
        ' "IM_A0011.xml" the dot is at 8 and Mid starts at 10, giving "xml"; a name without a dot
        ' yields the whole name.
        xType = Mid(str_fname, str_fname.LastIndexOf(".") + 2)

        BackPath = sPath & "Back\"

        If UCase(Trim(xType)) = "ZIP" Then
            Dim xExten As String = ""

            '---------------  create Back file --------------------
            If Not Directory.Exists(BackPath) Then
                MkDir(BackPath)
            End If

            ' The extraction folder is the zip path without ".zip" (any case), e.g. "C:\In\A.zip"
            ' gives "C:\In\A".
            xExten = Replace(txPathSource.Text, ".ZIP", "", , , CompareMethod.Text)

            FileNameNew = BackPath & str_fname
            ' The copy has to happen before UnZip, which deletes the zip.
            FileCopy(path, FileNameNew)

            If Trim(UCase(str_fname.Substring(str_fname.Length - 3))) = "ZIP" Then
                UnZip(path, xExten)
            End If


            ' readTEM runs before the loop, so declarCode is set and the TEM files are already
            ' deleted when the remaining xml files are read.
            declarCode = readTEM(xExten)

            ' The package's declarations fill the lists in their columns as a single .xml file does.
            For Each sFile As String In Directory.GetFiles(xExten, "*.xml")
                ReadXMLS(declarCode, sFile, xExten & "\")
            Next
            ' The whole extraction folder is removed without the recycle bin; only the copy in
            ' Back remains of the package.
            My.Computer.FileSystem.DeleteDirectory(xExten, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)

        ElseIf UCase(Trim(xType)) = "XML" Then
            If Not Directory.Exists(BackPath) Then
                MkDir(BackPath)
            End If

            FileNameNew = BackPath & str_fname

            FileCopy(path, FileNameNew)

            str_fname = Replace(str_fname, ".xml", "", 1, -1, CompareMethod.Text)

            ' The declaration code is the last underscore-separated part of the bare name, e.g.
            ' "IM_A0011" splits into "IM" and "A0011" and gives "A0011". A name without "_" is
            ' used whole.
            strTemp = Split(str_fname, "_")


            cntStr = UBound(strTemp)
            declarCode = strTemp(cntStr)


            ' ReadXMLS gets the original file and its folder with trailing separator; the Back
            ' copy is left untouched.
            ReadXMLS(declarCode, txPathSource.Text, sPath)

        End If

    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks a folder with OPPath into the path box, as Browse (Button1) picks a file with OPFile.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If OPPath.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txPathSource.Text = OPPath.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Stores the previewed declaration as one new permit reference: the first invoice row becomes
    ''' the tblResGoodsControl header and every item row a tblResGoodsDetail line, numbered from 1.
    ''' The number is tblRunning's CR_Code and next running number (Setdata_new), shown in lbRefno.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim REF As String = ""
        Dim Sq As Integer = 0
        ' Saving needs an imported header row in lsDeclControl; only its first row is used.
        If lsDeclControl.Items.Count = 0 Then
            MsgBox("Please Import File Before Save !!!")
            Exit Sub
        End If
        Pre_carrier = ""
        Setdata_new()
        If Trim(Pre_carrier) = "" Then
            MsgBox("ไม่พบ Running Reference (tblRunning : CGOODSRPT) กรุณาตรวจสอบ")
            Exit Sub
        End If
        ' E.g. CR_Code "CG" with running 41 gives Pre_Running 42 and REF "CG000000042".
        Pre_Running = Pre_Running + 1
        REF = Pre_carrier & FullZeroRunning(Pre_Running.ToString)
        Dim hdr As ListViewItem = lsDeclControl.Items(0)
        SqlConn = Conn.OpenConnection("")
        Try
            ' Columns of lsDeclControl: 1 invoice, 2 date, 3 tax, 4 branch, 5 name, 6 arrival or
            ' departure, 7 vessel, 8 purchase/consignment country, 9 destination, 10 and 11 ports.
            InsertRow("tblResGoodsControl", "RefNo,INVNO,INVDate,CompanyTaxNo,CompanyBranch,CompanyName,ArrivalDate,DepartureDate,VesselName,ConsignmentCN,DestinationCN,LoadPort,DischargePort,Status,LastUser,LastUpdate", _
                      REF, hdr.SubItems(1).Text, DbDate(hdr.SubItems(2).Text), hdr.SubItems(3).Text, hdr.SubItems(4).Text, hdr.SubItems(5).Text, DbDate(hdr.SubItems(6).Text), DbDate(hdr.SubItems(6).Text), _
                      hdr.SubItems(7).Text, hdr.SubItems(8).Text, hdr.SubItems(9).Text, hdr.SubItems(10).Text, hdr.SubItems(11).Text, "N", Trim(sLoginUser), Now)
            For Each it As ListViewItem In lsDeclDetail.Items
                ' Detail ItemNo follows the list order, starting at 1 for each reference.
                Sq = Sq + 1
                InsertRow("tblResGoodsDetail", "RefNo,ItemNo,InvNo,InvDate,InvItem,ProductID,DescEN,DescTH,TariffCode,StatisticalCode,BrandName,Origin,Purchase,Qty,QtyUnit,NetWt,NetWtUnit,PackNo,PackUnit,InvAmtBaht,InvAmtForeign,Currency,ExchangeRate,Status,LastUser,LastUpdate", _
                          REF, Sq, it.SubItems(1).Text, DbDate(it.SubItems(2).Text), DbNumber(it.SubItems(3).Text), it.SubItems(4).Text, it.SubItems(5).Text, it.SubItems(6).Text, it.SubItems(7).Text, it.SubItems(8).Text, _
                          it.SubItems(9).Text, it.SubItems(10).Text, it.SubItems(11).Text, DbNumber(it.SubItems(12).Text), it.SubItems(13).Text, DbNumber(it.SubItems(14).Text), it.SubItems(15).Text, _
                          DbNumber(it.SubItems(16).Text), it.SubItems(17).Text, DbNumber(it.SubItems(18).Text), DbNumber(it.SubItems(19).Text), it.SubItems(20).Text, DbNumber(it.SubItems(21).Text), "N", Trim(sLoginUser), Now)
            Next
            ' The counter is written only after every insert succeeds, so a failed save leaves the
            ' number free to be used again.
            RunSql("Update tblRunning Set running = @p0 Where flag = '1' and MessageName = 'CGOODSRPT' and active = '1'", Pre_Running)
            lbRefno.Text = REF
        Catch ex As Exception
            ' No transaction wraps the inserts, so rows already written under REF are removed here
            ' instead.
            RunSql("Delete From tblResGoodsDetail Where RefNo = @p0", REF)
            RunSql("Delete From tblResGoodsControl Where RefNo = @p0", REF)
            MsgBox(ex.Message)
        End Try
        ' Reached on success and after a handled failure, so the connection opened above is closed
        ' either way.
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>Runs one statement on SqlConn with the values as parameters @p0, @p1, ...</summary>
    Private Sub RunSql(ByVal sql As String, ByVal ParamArray values() As Object)
        ' Needs SqlConn to be open; values bind by position, values(0) to @p0 and so on.
        Using cmd As New SqlCommand(sql, SqlConn)
            For i As Integer = 0 To values.Length - 1
                ' AddWithValue takes the SQL type from each value's .NET type, and DBNull.Value
                ' from DbDate or DbNumber stores NULL.
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub InsertRow(ByVal table As String, ByVal columns As String, ByVal ParamArray values() As Object)
        Dim names(values.Length - 1) As String
        For i As Integer = 0 To values.Length - 1
            names(i) = "@p" & i
        Next
        ' Passing the array to RunSql's ParamArray hands it over as is, keeping each value's
        ' position.
        RunSql("Insert INTO " & table & "(" & columns & ") Values(" & Join(names, ",") & ")", values)
    End Sub

    ''' <summary>A declaration date (yyyy-MM-dd) as a DateTime, or NULL when blank.</summary>
    Private Function DbDate(ByVal value As String) As Object
        ' Any text IsDate rejects, blank included, becomes NULL instead of making CDate throw.
        If IsDate(value) Then Return CDate(value)
        Return DBNull.Value
    End Function

    ''' <summary>A declaration number ('.' decimals) as a Decimal, or NULL when blank.</summary>
    Private Function DbNumber(ByVal value As String) As Object
        Dim number As Decimal
        ' The invariant culture fixes "." as the decimal point. Float allows sign, exponent and
        ' surrounding spaces but no thousands separator, so "1234.5" gives 1234.5 while "1,234.5"
        ' becomes NULL.
        If Decimal.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then Return number
        Return DBNull.Value
    End Function

End Class
