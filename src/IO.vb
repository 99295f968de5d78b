''' <summary>
''' Keeps the program's settings in shared variables and stores them as "name = value" lines in
''' config.ini. It also builds numbered screenshot file names and checks file names. Call
''' get_Startup_path first, because the other routines use Startup_path. Then call
''' load_default_if_needed, so config.ini exists before get_Config reads it. Each line is split by
''' Break_line and matched by name. Unknown or malformed lines are skipped, so those settings keep
''' their defaults.
''' </summary>
Module IO
    ''' <summary>
    ''' Sets every setting to its default, and writes them out only where config.ini does not exist
    ''' yet, so that get_Config then reads the saved settings; Startup_path must already be set.
    ''' </summary>
    Public Sub load_default_if_needed()
        Dir_Path = "C:\temp\Tellavel\"
        Prefix_fn = "tellavel_"
        Subfix_fn = "png"
        hotfsModifiers = HotkeyModifierDefinition.Control
        hotVkey = Keys.G
        Area = 3

        If Not System.IO.File.Exists(Startup_path & "config.ini") Then
            set_Config(Startup_path & "config.ini")
        End If
    End Sub

    Public Sub get_Startup_path()
        Startup_path = Standardize_path(Application.StartupPath)
    End Sub

    Public Sub get_Config(ByVal Config_fn As String)
        Dim aLine As String
        ' The file must exist. Settings that do not appear in it keep whatever values they had
        ' before the call.
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(Config_fn)
        Dim Values As String
        Dim Vars As String = ""
        Values = ""
        While sr.Peek <> -1
            aLine = Trim(sr.ReadLine())
            If Break_line(aLine, Vars, Values) Then
                Select Case Vars
                    Case "Dir_Path"
                        Dir_Path = Values
                        Dir_Path = Standardize_path(Dir_Path)
                    Case "Prefix_fn"
                        Prefix_fn = Values
                    Case "Subfix_fn"
                        Subfix_fn = Values
                    Case "hotfsModifiers"
                        ' Val parses a leading number, so "12abc" gives 12 and non-numeric text
                        ' gives 0.
                        hotfsModifiers = CInt(Val(Values))
                    Case "hotVkey"
                        hotVkey = CInt(Val(Values))
                    Case "Area"
                        Area = CInt(Val(Values))
                End Select
            End If
        End While
        sr.Close()
    End Sub

    Public Sub set_Config(ByVal Config_fn As String)
        Dim sw As New System.IO.StreamWriter(Config_fn)
        sw.WriteLine("Dir_Path = " & Dir_Path)
        sw.WriteLine("Prefix_fn = " & Prefix_fn)
        sw.WriteLine("Subfix_fn = " & Subfix_fn)
        ' Numbers are written as plain decimal text, which Val in get_Config reads back unchanged.
        sw.WriteLine("hotfsModifiers = " & hotfsModifiers)
        sw.WriteLine("hotVkey = " & hotVkey)
        sw.WriteLine("Area = " & Area)
        sw.Close()
        sw.Dispose()
    End Sub

    Public Function Break_line(ByVal Line As String, ByRef Vars As String, ByRef Values As String) As Boolean
        Dim Index As Integer
        ' InStr is 1-based and finds the first "=", so a value may itself contain "=". For
        ' "Prefix_fn = a=b", Index is 11, Vars is "Prefix_fn" and Values is "a=b".
        Index = InStr(Line, "=")
        If Index = 0 Then
            Return False
        End If
        Vars = Trim(Left(Line, Index - 1))
        Values = Trim(Right(Line, Len(Line) - Index))
        ' An empty name or value is rejected, so a line like "Dir_Path =" cannot blank a setting.
        If Line = "" Or Vars = "" Or Values = "" Then        '程式碼簡化空的判斷
            Return False
        Else
            Return True
        End If
    End Function

    Public Function Standardize_path(ByVal aPath As String) As String
        ' A trailing backslash is ensured so a file name can be appended directly. An empty path
        ' becomes "\".
        If (Right(aPath, 1) <> "\") Then
            Return aPath & "\"
        Else
            Return aPath
        End If
    End Function

    ''' <summary>
    ''' A newly created folder resets the counter, so its first file is 001. With Scr_num 4 and
    ''' tellavel_005.png present, this returns tellavel_006.png and leaves Scr_num at 6.
    ''' </summary>
    Public Function makeup_Filename(ByRef Scr_num As Integer, ByVal Dir_Path As String, ByVal Prefix_fn As String, ByVal Subfix_fn As String) As String
        Dir_Path = Standardize_path(Dir_Path)
        Dim Filename As String
        If System.IO.Directory.Exists(Dir_Path) = False Then
            System.IO.Directory.CreateDirectory(Dir_Path)
            Scr_num = 0
        End If
        ' Each pass increments before building the name, so the search starts one past the
        ' caller's counter and stops at the first name not on disk. Format "000" pads to three
        ' digits, and numbers past 999 simply grow longer.
        Do
            If Scr_num < 0 Then 'debug
                Stop
            End If
            Scr_num = Scr_num + 1
            Filename = Dir_Path & Prefix_fn
            Filename = Filename & Format(Scr_num, "000")
            Filename = Filename & "." & Subfix_fn
            Debug.Print("screen shot:" & Filename)
        Loop Until System.IO.File.Exists(Filename) = False
        Return (Filename)
    End Function

    Public Function isFilename(ByVal Filename As String) As Boolean
        Filename = Trim(Filename)
        ' Any reserved path character returns False. For an empty or all-space name the loop never
        ' runs, and the function returns its default False.
        For i As Integer = 0 To Len(Filename) - 1
            Select Case Filename(i)
                Case "\"c, "/"c, ":"c, "*"c, "?"c, ControlChars.Quote, "<"c, ">"c, "|"c
                    Return False
                Case Else
                    isFilename = True
            End Select
        Next
    End Function

End Module
