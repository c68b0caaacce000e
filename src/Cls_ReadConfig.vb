' Reads key=value settings for the database, mailbox and output folder from an ini-style text
' file, and exposes them as properties. The constructor runs readConfig once. After that, the
' properties only return or overwrite the stored fields. A missing file stops the whole
' application instead of returning to the caller.
Imports System.IO

Public Class Cls_readconfig

    ''' <summary>
    ''' Any key that the file lacks leaves its field as Nothing, because nothing else fills the
    ''' fields.
    ''' </summary>
    Public Sub New(ByVal inifile As String)
        readConfig(inifile)
    End Sub

    '==============================================================================
    'decription:            Doc File Config
    'method:                String ini file path
    '               Server
    '               DB
    '               User
    '               Password
    '               Mailbox
    'return:                Boolean
    '==============================================================================

    Private mServer As String
    Private mDB As String
    Private mUser As String
    Private mPassword As String
    Private mDbtype As String
    Private mMailbox As String
    Private mPathOutput As String
    Private mDoc As String
    Private mParsel As String

    Private Sub readConfig(ByVal inifile As String)
        Dim vF As Short
        Dim fLine As String
        Dim strInput As String
        If File.Exists(inifile) Then
            vF = FreeFile()
            ' FreeFile picks an unused file number, so this handle does not clash with other open
            ' VB file numbers.
            FileOpen(vF, inifile, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(vF)
                fLine = LineInput(vF)
                ' Blank lines are skipped. A key exists only when '=' is at position 2 or later. A
                ' line with no '=', or one starting with '=', gets an empty key and matches
                ' nothing.
                If Len(Trim((fLine))) > 0 Then
                    If InStr(1, Trim((fLine)), "=", vbBinaryCompare) >= 2 Then
                        ' The key is the trimmed text before the first '='. For '  user = abc '
                        ' the trimmed line is 'user = abc', '=' is at 6, and the key is 'user'.
                        strInput = Trim(Mid(Trim(fLine), 1, InStr(1, Trim(fLine), "=", vbBinaryCompare) - 1))
                    Else
                        strInput = ""
                    End If
                    ' Keys are upper-cased before an exact comparison, so key case does not
                    ' matter, while values keep their case. A repeated key overwrites the earlier
                    ' value.
                    If StrComp(UCase(strInput), "DB", vbBinaryCompare) = 0 Then
                        ' The value is everything after the first '=', trimmed. In the example,
                        ' Mid starts at 7 and takes 10 - 6 = 4 characters, ' abc', which gives
                        ' 'abc'. Any later '=' signs stay in the value.
                        mDB = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                    ElseIf StrComp(UCase(strInput), "USER", vbBinaryCompare) = 0 Then
                        mUser = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                    ElseIf StrComp(UCase(strInput), "PW", vbBinaryCompare) = 0 Then
                        mPassword = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                    ElseIf StrComp(UCase(strInput), "DBTYPE", vbBinaryCompare) = 0 Then
                        mDbtype = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                    ElseIf StrComp(UCase(strInput), "MAILBOX", vbBinaryCompare) = 0 Then
                        mMailbox = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                    ElseIf StrComp(UCase(strInput), "PATHOUTPUT", vbBinaryCompare) = 0 Then
                        mPathOutput = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                    ElseIf StrComp(UCase(strInput), "MAINSERVER", vbBinaryCompare) = 0 Then
                        mServer = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                        ' Only the exact lowercase value local is wrapped as (local), the SQL
                        ' Server name for the default instance on this machine. LOCAL or Local are
                        ' left as typed.
                        If StrComp(mServer, "local", vbBinaryCompare) = 0 Then
                            mServer = "(" & mServer & ")"
                        End If
                    ElseIf StrComp(UCase(strInput), "DOC", vbBinaryCompare) = 0 Then
                        mDoc = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                    ElseIf StrComp(UCase(strInput), "PARSEL", vbBinaryCompare) = 0 Then
                        mParsel = Trim((Mid(Trim(fLine), InStr(1, Trim(fLine), "=", vbBinaryCompare) + 1, Len(Trim(fLine)) - InStr(1, Trim(fLine), "=", vbBinaryCompare))))
                    End If
                End If
            Loop
            FileClose(vF)


        Else
            ' MsgBox blocks until the user dismisses it, then End terminates the application at
            ' once, so no caller ever gets a half-built object.
            MsgBox("Can't find file Config.ini please restore it")
            End
        End If

    End Sub


    ''' <summary>
    ''' The MAINSERVER key fills Server. The setters let callers override any loaded value
    ''' afterwards.
    ''' </summary>
    Public Property Server() As String
        Get
            Server = mServer
        End Get
        Set(ByVal Value As String)
            mServer = Value
        End Set
    End Property
    Public Property DB() As String
        Get
            DB = mDB
        End Get
        Set(ByVal Value As String)
            mDB = Value
        End Set
    End Property
    Public Property User() As String
        Get
            User = mUser
        End Get
        Set(ByVal Value As String)
            mUser = Value
        End Set
    End Property
    Public Property Password() As String
        Get
            Password = mPassword
        End Get
        Set(ByVal Value As String)
            mPassword = Value
        End Set
    End Property
    Public Property Dbtype() As String
        Get
            Dbtype = mDbtype
        End Get
        Set(ByVal Value As String)
            mDbtype = Value
        End Set
    End Property
    Public Property Mailbox() As String
        Get
            Mailbox = mMailbox
        End Get
        Set(ByVal Value As String)
            mMailbox = Value
        End Set
    End Property
    Public Property PathOutput() As String
        Get
            PathOutput = mPathOutput
        End Get
        Set(ByVal Value As String)
            mPathOutput = Value
        End Set
    End Property

End Class
