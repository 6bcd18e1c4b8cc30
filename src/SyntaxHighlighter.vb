' Colours a RichTextBox in place with regexes. First every character is reset to plain. Then
' keywords, double-quoted strings and comments for the chosen language are recoloured in that
' order, so where matches overlap the later pass wins. Around these passes, SendMessage suspends
' redraw and the scroll position and selection are saved and restored, so the user sees no flicker
' or jump. Language names are compared after trimming and upper-casing. A name with no keyword
' pattern still gets string colouring and any comment pattern it has.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Public Class SyntaxHighlighter

    ''' <summary>
    ''' There are two overloads: this one sends plain IntPtr arguments for WM_SETREDRAW, and the
    ''' ByRef Win32Point one lets the control fill in or read a scroll position.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer,
                                        ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer,
                                        ByVal wParam As IntPtr, ByRef lParam As Win32Point) As IntPtr
    End Function

    <StructLayout(LayoutKind.Sequential)>
    Private Structure Win32Point
        Public X As Integer
        Public Y As Integer
    End Structure

    ''' <summary>
    ''' WM_SETREDRAW with wParam 0 stops the control repainting and with 1 resumes it; the two EM_
    ''' messages read and set the scroll offset through a Win32Point.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = 11
    Private Const EM_GETSCROLLPOS As Integer = 1245
    Private Const EM_SETSCROLLPOS As Integer = 1246

    '========================== //
    '  C O L O R S              //
    '========================== //
    Private Shared ReadOnly ColorPlain As Color = Color.Gainsboro
    Private Shared ReadOnly ColorKeyword As Color = Color.DeepSkyBlue
    Private Shared ReadOnly ColorString As Color = Color.LightGreen
    Private Shared ReadOnly ColorComment As Color = Color.DarkSeaGreen

    '============================================ //
    '  P A T T E R N S   ( C O M P I L E D )       //
    '============================================ //
    Private Shared ReadOnly VbKeywords As New Regex(
        "\b(AddHandler|And|AndAlso|As|Boolean|ByRef|Byte|Case|Catch|Class|Const|Continue|" &
        "Date|Decimal|Declare|Default|Delegate|Dim|DirectCast|Do|Double|Each|Else|ElseIf|" &
        "End|Enum|Erase|Error|Event|Exit|False|Finally|For|Friend|Function|Get|GetType|" &
        "Global|GoTo|Handles|If|Implements|Imports|In|Inherits|Integer|Interface|Is|IsNot|Let|Lib|Like|" &
        "Long|Loop|Me|Mod|Module|MustInherit|MustOverride|MyBase|MyClass|Namespace|Narrowing|" &
        "New|Next|Not|Nothing|NotInheritable|Of|On|Operator|Option|Optional|Or|OrElse|" &
        "Overloads|Overridable|Overrides|ParamArray|Partial|Private|Property|Protected|" &
        "Public|RaiseEvent|ReadOnly|ReDim|RemoveHandler|Resume|Return|Select|Set|Shadows|" &
        "Shared|Short|Single|Static|Step|Stop|String|Structure|Sub|SyncLock|Then|Throw|To|" &
        "True|Try|TypeOf|UInteger|ULong|Until|UShort|Using|Variant|Widening|While|With|" &
        "WriteOnly|Xor)\b",
        RegexOptions.IgnoreCase Or RegexOptions.Compiled)

    ''' <summary>
    ''' C# and JavaScript share this list, and IgnoreCase means upper-case forms such as IF are
    ''' coloured too.
    ''' </summary>
    Private Shared ReadOnly CLikeKeywords As New Regex(
        "\b(abstract|as|async|await|base|bool|break|case|catch|char|class|const|continue|" &
        "decimal|default|delegate|do|double|else|enum|event|explicit|export|extends|extern|" &
        "false|finally|fixed|float|for|foreach|from|function|if|implicit|import|in|int|interface|" &
        "internal|is|let|lock|long|namespace|new|null|object|operator|out|override|params|" &
        "private|protected|public|readonly|ref|return|sealed|short|sizeof|stackalloc|static|" &
        "string|struct|switch|this|throw|true|try|typeof|uint|ulong|unchecked|unsafe|ushort|" &
        "using|var|virtual|void|volatile|while|yield)\b",
        RegexOptions.IgnoreCase Or RegexOptions.Compiled)

    ''' <summary>
    ''' Without IgnoreCase only exact case matches, so True is coloured but true is not.
    ''' </summary>
    Private Shared ReadOnly PythonKeywords As New Regex(
        "\b(and|as|assert|async|await|break|class|continue|def|del|elif|else|except|False|" &
        "finally|for|from|global|if|import|in|is|lambda|None|nonlocal|not|or|pass|raise|" &
        "return|True|try|while|with|yield)\b",
        RegexOptions.Compiled)

    Private Shared ReadOnly SqlKeywords As New Regex(
        "\b(ADD|ALL|ALTER|AND|AS|ASC|BETWEEN|BY|CASE|COLUMN|CREATE|DATABASE|DEFAULT|DELETE|" &
        "DESC|DISTINCT|DROP|ELSE|END|EXISTS|FOREIGN|FROM|GROUP|HAVING|IN|INDEX|INNER|" &
        "INSERT|INTO|IS|JOIN|KEY|LEFT|LIKE|LIMIT|NOT|NULL|ON|OR|ORDER|OUTER|PRIMARY|" &
        "REFERENCES|RIGHT|SELECT|SET|TABLE|THEN|UNION|UNIQUE|UPDATE|VALUES|VIEW|WHEN|" &
        "WHERE)\b",
        RegexOptions.IgnoreCase Or RegexOptions.Compiled)

    ''' <summary>
    ''' A doubled quote inside counts as part of the string, so "say ""hi""" is one match, and a
    ''' quote left open at the end of its line matches nothing.
    ''' </summary>
    Private Shared ReadOnly StringPattern As New Regex(
        """([^""\r\n]|"""")*""",
        RegexOptions.Compiled)

    ''' <summary>
    ''' Each comment pattern runs to the end of the line, and comments are applied last, so in ' say
    ''' "hi" the whole line ends up comment coloured.
    ''' </summary>
    Private Shared ReadOnly VbCommentPattern As New Regex(
        "'[^\r\n]*", RegexOptions.Compiled)

    Private Shared ReadOnly SlashCommentPattern As New Regex(
        "//[^\r\n]*", RegexOptions.Compiled)

    Private Shared ReadOnly HashCommentPattern As New Regex(
        "#[^\r\n]*", RegexOptions.Compiled)

    Private Shared ReadOnly DashCommentPattern As New Regex(
        "--[^\r\n]*", RegexOptions.Compiled)

    '========================== //
    '  H I G H L I G H T        //
    '========================== //
    Public Shared Sub Highlight(editor As RichTextBox, language As String)
        ' Without a handle the form is not shown yet, and with empty text there is nothing to
        ' colour.
        If editor Is Nothing OrElse Not editor.IsHandleCreated Then Return
        Dim code As String = editor.Text
        If code.Length = 0 Then Return

        ' Each pass moves the selection, so the caret and selection are saved here and put back at
        ' the end.
        Dim caretStart As Integer = editor.SelectionStart
        Dim caretLen As Integer = editor.SelectionLength

        Dim scrollPoint As New Win32Point()
        ' Redraw is suspended before any selecting so the intermediate selections are never
        ' painted.
        SendMessage(editor.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
        SendMessage(editor.Handle, EM_GETSCROLLPOS, IntPtr.Zero, scrollPoint)

        Try
            ' Resetting everything first clears colours left on text that no longer matches, such
            ' as a keyword that was partly deleted.
            editor.SelectAll()
            editor.SelectionColor = ColorPlain

            Dim kwPattern As Regex = GetKeywordPattern(language)
            If kwPattern IsNot Nothing Then
                ApplyMatches(editor, kwPattern, ColorKeyword)
            End If

            ApplyMatches(editor, StringPattern, ColorString)

            For Each commentPattern In GetCommentPatterns(language)
                ApplyMatches(editor, commentPattern, ColorComment)
            Next

            editor.Select(caretStart, caretLen)
            ' Setting the colour at the restored caret makes new typing start plain instead of
            ' taking the colour of the character beside it.
            editor.SelectionColor = ColorPlain
        Finally
            ' The Finally restores scroll and redraw even if a pass throws, and Invalidate
            ' repaints what was held back while redraw was off.
            SendMessage(editor.Handle, EM_SETSCROLLPOS, IntPtr.Zero, scrollPoint)
            SendMessage(editor.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
            editor.Invalidate()
        End Try
    End Sub

    '========================== //
    '  P R I V A T E   H E L P E R S 
    '========================== //
    Private Shared Sub ApplyMatches(editor As RichTextBox, pattern As Regex, color As Color)
        ' Matches are taken from the current text, which the passes never change, so each index
        ' and length lines up with the control's characters.
        For Each m As Match In pattern.Matches(editor.Text)
            editor.Select(m.Index, m.Length)
            editor.SelectionColor = color
        Next
    End Sub

    Private Shared Function GetKeywordPattern(language As String) As Regex
        ' Trimming and upper-casing makes " python " and "Python" both select PYTHON.
        Select Case language.Trim().ToUpperInvariant()
            Case "VB.NET" : Return VbKeywords
            Case "C#", "JAVASCRIPT" : Return CLikeKeywords
            Case "PYTHON" : Return PythonKeywords
            Case "SQL" : Return SqlKeywords
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Several patterns per language are allowed; an unknown name returns an empty list, so the
    ''' comment loop in Highlight does nothing.
    ''' </summary>
    Private Shared Function GetCommentPatterns(language As String) As List(Of Regex)
        Dim result As New List(Of Regex)
        Select Case language.Trim().ToUpperInvariant()
            Case "VB.NET" : result.Add(VbCommentPattern)
            ' CSS, PowerShell and Bash get comment colouring here but have no keyword pattern.
            Case "C#", "JAVASCRIPT", "CSS" : result.Add(SlashCommentPattern)
            Case "PYTHON", "POWERSHELL", "BASH" : result.Add(HashCommentPattern)
            Case "SQL" : result.Add(DashCommentPattern)
        End Select
        Return result
    End Function

End Class
