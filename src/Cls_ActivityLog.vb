''' <summary>
''' Builds SQL text against tblActivityResponse but runs nothing itself. Callers get distinct
''' reference or entry numbers, a selection filtered by entry number and date range, or the rows
''' whose CSVDatetime is still null. UpdateCSVDATE stamps one row's CSVDatetime with server time,
''' which drops that row out of the SelectDataAuto result.
''' </summary>
Public Class Cls_ActivityLog

    Public Function SelectDataRef() As String
        SelectDataRef = "SELECT Distinct ReferenceNo FROM tblActivityResponse "
    End Function
    Public Function SelectDataEntry() As String
        SelectDataEntry = "SELECT Distinct EntryNo FROM tblActivityResponse "
    End Function
    Public Function SelectDataManual(ByVal refer As String, ByVal sdate As String, ByVal edate As String) As String
        Dim str_d, str_m, str_y As String
        Dim end_d, end_m, end_y As String
        Dim str_s As String
        str_d = "" : str_m = "" : str_y = "" : end_d = "" : end_m = "" : end_y = "" : str_s = ""
        If Trim(sdate) = "" Then
        Else
            ' Dates are cut by fixed position as dd?mm?yyyy, with any single-character separator
            ' at positions 3 and 6. Quotes are doubled so they stay inside the SQL literal.
            str_d = Replace(Mid(sdate, 1, 2), "'", "''")
            str_m = Replace(Mid(sdate, 4, 2), "'", "''")
            str_y = Replace(Mid(sdate, 7, 4), "'", "''")
        End If
        If Trim(edate) = "" Then
        Else
            end_d = Replace(Mid(edate, 1, 2), "'", "''")
            end_m = Replace(Mid(edate, 4, 2), "'", "''")
            end_y = Replace(Mid(edate, 7, 4), "'", "''")
        End If
        ' Running set dateFormat ymd in the same batch makes SQL Server read the rebuilt
        ' yyyy-mm-dd literals as year-month-day.
        str_s = "set dateFormat ymd "
        If Trim(refer) = "" Then
            str_s = str_s & " SELECT * FROM tblActivityResponse WHERE "
        Else
            str_s = str_s & "SELECT * FROM tblActivityResponse WHERE EntryNo = '" & Replace(Trim(refer), "'", "''") & "' AND "
        End If

        ' With no dates, the WHERE or trailing AND built above would dangle, so the statement is
        ' rebuilt. It has no filter when refer is empty, and otherwise only the EntryNo match.
        If Trim(sdate) = "" And Trim(edate) = "" Then
            If Trim(refer) = "" Then
                str_s = "set dateFormat ymd " & "SELECT * FROM tblActivityResponse "
            Else
                str_s = "set dateFormat ymd " & "SELECT * FROM tblActivityResponse WHERE EntryNo = '" & Replace(Trim(refer), "'", "''") & "'"
            End If

        ElseIf Trim(sdate) <> "" And Trim(edate) = "" Then
            str_s = str_s & " StatDatetime >= '" & str_y & "-" & str_m & "-" & str_d & " 00:00:00' "
        ElseIf Trim(sdate) = "" And Trim(edate) <> "" Then
            str_s = str_s & " StatDatetime <= '" & end_y & "-" & end_m & "-" & end_d & " 23:59:59' "
        ElseIf Trim(sdate) <> "" And Trim(edate) <> "" Then
            ' The start is taken from 00:00:00 and the end to 23:59:59, so both boundary days are
            ' included whole.
            str_s = str_s & " StatDatetime >= '" & str_y & "-" & str_m & "-" & str_d & " 00:00:00' "
            str_s = str_s & " AND  StatDatetime <= '" & end_y & "-" & end_m & "-" & end_d & " 23:59:59' "
        End If

        SelectDataManual = str_s

    End Function
    Public Function SelectDataAuto() As String
        SelectDataAuto = "SELECT * FROM tblActivityResponse WHERE CSVDatetime is null "
    End Function
    Public Function UpdateCSVDATE(ByVal id As String) As String
        UpdateCSVDATE = "UPDATE tblActivityResponse set CSVDatetime = getdate() WHERE ID = " & id
    End Function
End Class
