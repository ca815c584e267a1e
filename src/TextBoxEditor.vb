' A RichTextBox-based editor that colors Python source by selecting each regular-expression match
' and setting SelectionColor. Keyword lists are joined into one alternation pattern, and the
' comment and triple-quote patterns are held beside it. Two color themes are kept in a list
' indexed by the current theme mode. The whole text is recolored on a theme change or UpdateAll,
' while each TextChanged recolors only the lines it touched. Paint messages are dropped while
' mbPaint is False, and the caret and scroll position are saved and restored around every pass.
' For a paste, SetPasteDone must run before the new text arrives so the handler knows which line
' range to recolor.
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
''' <summary>
''' Pairs a regular-expression pattern with a color; the coloring code reads regExpr only and takes
''' its colors from the active theme.
''' </summary>
Public Class SyntaxHighlight
    Public regExpr As String = ""
    Public synColor As Color

    Public Sub New(ByVal color As Color, ByVal lregExpr As String)
        synColor = color
        regExpr = lregExpr
    End Sub
End Class
''' <summary>
''' Adds a word list that subclasses fill and then fold into regExpr.
''' </summary>
Public Class SyntaxList : Inherits SyntaxHighlight
    Public syntaxList As List(Of String)

    Public Sub New(ByVal color As Color, ByVal lregExpr As String)
        MyBase.New(color, lregExpr)
        syntaxList = New List(Of String)
    End Sub
End Class
''' <summary>
''' Builds a keyword pattern from a fixed word list; matching uses RegexOptions.IgnoreCase, so the
''' capitalisation of entries such as "Is" or "And" does not change what they match.
''' </summary>
Public Class PythonSyntax : Inherits SyntaxList


    Public Sub New(ByVal color As Color, ByVal lregExpr As String)
        MyBase.New(color, lregExpr)
        syntaxList.Add("False")
        syntaxList.Add("await")
        syntaxList.Add("else")
        syntaxList.Add("import")
        syntaxList.Add("pass")
        syntaxList.Add("None")
        syntaxList.Add("break")
        syntaxList.Add("except")
        syntaxList.Add("in")
        syntaxList.Add("raise")
        syntaxList.Add("True")
        syntaxList.Add("class")
        syntaxList.Add("finally")
        syntaxList.Add("Is")
        syntaxList.Add("return")
        syntaxList.Add("And")
        syntaxList.Add("continue")
        syntaxList.Add("for")
        syntaxList.Add("lambda")
        syntaxList.Add("try")
        syntaxList.Add("as")
        syntaxList.Add("def")
        syntaxList.Add("from")
        syntaxList.Add("nonlocal")
        syntaxList.Add("while")
        syntaxList.Add("Assert")
        syntaxList.Add("del")
        syntaxList.Add("global")
        syntaxList.Add("Not")
        syntaxList.Add("with")
        syntaxList.Add("Async")
        syntaxList.Add("elif")
        syntaxList.Add("if")
        syntaxList.Add("Or")
        syntaxList.Add("yield")

        Dim i As Integer = 0

        ' Appends each word wrapped in \b word boundaries and separated by "|", with no bar after
        ' the last one, e.g. "\bFalse\b|\bawait\b|...\byield\b"; the result is appended to
        ' whatever pattern was passed to the constructor.
        For i = 0 To syntaxList.Count - 1
            If i = syntaxList.Count - 1 Then
                regExpr += "\b" + syntaxList(i) + "\b"
            Else
                regExpr += "\b" + syntaxList(i) + "\b|"
            End If
        Next
    End Sub
End Class
''' <summary>
''' One theme's colors; HighLightForeColor becomes the typing color via SetDefaultColors.
''' </summary>
Public Class cThemeColor

    Public BackColor As Color
    Public ForeColor As Color
    Public Commentcolor As Color
    Public CommentColorstart As Color
    Public KeyWordColor As Color
    Public StringColor As Color
    Public HighLightBackColor As Color
    Public HighLightForeColor As Color

End Class
''' <summary>
''' Theme table whose list position is the lookup key: the editor indexes Themes by the integer
''' value of its mode, so Light sits at index 0 and Dark at index 1.
''' </summary>
Public Class cThemes
    Public Themes As List(Of cThemeColor)

    Public Sub New()
        Themes = New List(Of cThemeColor)
        Dim LightTheme As cThemeColor = New cThemeColor
        Dim DarkTheme As cThemeColor = New cThemeColor

        With DarkTheme
            .BackColor = Color.FromArgb(&HFF293134)
            .Commentcolor = Color.FromArgb(&HFF93C763)
            .CommentColorstart = Color.FromArgb(&HFFEC7600)
            .ForeColor = Color.FromArgb(&HFFE0E2E4)
            .HighLightBackColor = Color.FromArgb(&HFF2F393C)
            .HighLightForeColor = Color.FromArgb(&HFFE0E2E4)
            .KeyWordColor = Color.FromArgb(&HFF678CB1)
            .StringColor = Color.FromArgb(&HFFEC7600)
        End With
        With LightTheme
            .BackColor = Color.White
            .Commentcolor = Color.Green
            .CommentColorstart = Color.FromArgb(&HFFB58900)
            .ForeColor = Color.Black
            .HighLightBackColor = Color.LightGray
            .HighLightForeColor = Color.Black
            .KeyWordColor = Color.Blue
            .StringColor = Color.FromArgb(&HFFB58900)

        End With
        ' Adding order fixes the indexes, so swapping these two lines swaps the themes each mode
        ' selects.
        Themes.Add(LightTheme)
        Themes.Add(DarkTheme)

    End Sub
End Class
Public Class TextBoxCodeEditor : Inherits RichTextBox

    ''' <summary>
    ''' While True the TextChanged handler returns at once; the Theme setter raises it around its
    ''' full recolor.
    ''' </summary>
    Private _disableTextColor As Boolean = False
    ''' <summary>
    ''' Line edited on the previous change; it is recolored again on the next change so leaving a
    ''' line still refreshes it.
    ''' </summary>
    Private _previousLine As Integer = 0
    Private _previousLength As Integer = 0
    ''' <summary>
    ''' Paste state captured by SetPasteDone before the pasted text arrives: the caret line, the
    ''' line count before the paste, and the scroll position.
    ''' </summary>
    Private _pasteDone As Boolean = False
    Private _pasteLine As Integer = 0
    Private _pasteLinesBefore As Integer = 0
    Private _scrollpos As Integer = 0
    ''' <summary>
    ''' Constructed with an empty pattern, so regExpr holds only the keyword alternation.
    ''' </summary>
    Private SyntaxLanguage As PythonSyntax = New PythonSyntax(Color.Blue, "")
    ''' <summary>
    ''' Matches a triple quote of either kind (the doubled "" is one quote character), then lazily
    ''' anything including newlines up to the next three of the same quote character.
    ''' </summary>
    Private CommentFirst As SyntaxHighlight = New SyntaxHighlight(Color.Green, "(['""])\1\1[\d\D]*?\1{3}")
    ''' <summary>
    ''' Matches from # to the end of its line, since . does not cross a newline.
    ''' </summary>
    Private Comment As SyntaxHighlight = New SyntaxHighlight(Color.Green, "#.*")

    Private enuEditorMode As EditorModes = EditorModes.Light
    Private mTheme As New cThemes
    ''' <summary>
    ''' When False, WndProc answers paint messages without painting, hiding the intermediate
    ''' selections made while coloring.
    ''' </summary>
    Private mbPaint As Boolean = True
    Private inTextChanged As Boolean = False

    'GDI constants
    Private Const WM_SETREDRAW As Integer = &HB
    Private Const WM_USER As Integer = &H400
    Private Const EM_GETEVENTMASK As Integer = (WM_USER + 59)
    Private Const EM_SETEVENTMASK As Integer = (WM_USER + 69)
    Private eventMask As IntPtr = IntPtr.Zero
    Private Const SB_HORZ As Int32 = 0&
    Private Const SB_VERT As Int32 = 1&
    Private Const WM_HSCROLL As Int32 = &H114& '// SB_HORZ 
    Private Const WM_VSCROLL As Int32 = &H115& '// SB_VERT 
    Private Const SB_THUMBPOSITION As Int32 = 4
    'API declaration
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr
    ' The GetScrollPos function retrieves the current position of the scroll box(thumb) in the specified scroll bar.
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function GetScrollPos(ByVal hWnd As Int32, ByVal nBar As Int32) As Int32

    End Function

    ' The SetScrollPos function sets the position of the scroll box(thumb) in the specified scroll bar and, 
    ' if requested, redraws the scroll bar to reflect the new position of the scroll box.
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function SetScrollPos(ByVal hWnd As IntPtr, ByVal nBar As Int32, ByVal nPos As Int32, ByVal bRedraw As Boolean) As Int32

    End Function

    ' The PostMessage function places (posts) a message in the message queue associated with the thread 
    ' that created the specified window and returns without waiting for the thread to process the message.
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function PostMessageA(ByVal hWnd As IntPtr, ByVal nBar As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Boolean

    End Function

    ' change scroll position
    Friend Property HScrollPos() As Int32
        Private Get
            Return GetScrollPos(Handle, SB_HORZ)
        End Get
        Set(ByVal value As Int32)
            ' Moves the thumb and then posts WM_HSCROLL with SB_THUMBPOSITION in the low word and
            ' the position in the high word; for value 5 the wParam is 4 + 5 * &H10000 = 327684.
            SetScrollPos(Handle, SB_HORZ, value, True)
            PostMessageA(Handle, WM_HSCROLL, SB_THUMBPOSITION + &H10000 * value, 0)
        End Set
    End Property

    ' user32 scroll calls do not exist under Mono: the position is the first visible character.
    Friend Property VScrollPos() As Int32
        Private Get
            ' The character index at the client area's top-left corner, i.e. the first visible
            ' character.
            Return GetCharIndexFromPosition(New Point(0, 0))
        End Get
        Set(ByVal value As Int32)
            ' Scroll to the end and back so that character comes to the top, then restore the selection.
            Dim selStart As Integer = SelectionStart, selLength As Integer = SelectionLength
            [Select](TextLength, 0) : ScrollToCaret()
            [Select](value, 0) : ScrollToCaret()
            [Select](selStart, selLength)
        End Set
    End Property


    Public ReadOnly Property ThemeColors As cThemes
        Get
            Return mTheme
        End Get
    End Property

    Public Sub New()
        SetDefaultColors()
    End Sub

    ''' <summary>
    ''' Runs a full recolor with painting suppressed, then lets painting resume.
    ''' </summary>
    Public Sub UpdateAll()
        mbPaint = False
        SetTextColor()
        mbPaint = True
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &HF Then
            ' handling of paint message 
            If (mbPaint) Then
                ' process this message, I want to paint
                MyBase.WndProc(m)
            Else
                ' deny paint (still painting shot...) by setting result 0
                m.Result = IntPtr.Zero
            End If
        Else 'otherwise process normally
            MyBase.WndProc(m)
        End If
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
    End Sub

    Private Sub RedrawMode(ByVal doRedraw As Boolean)
        'try turning paint of box on and off when updating
        If doRedraw = True Then
            ' Restores the event mask saved when redraw was turned off, then re-enables drawing;
            ' turning off saves the mask only after drawing is stopped.
            SendMessage(Handle, EM_SETEVENTMASK, 0, eventMask)
            SendMessage(Handle, WM_SETREDRAW, 1, IntPtr.Zero)
        Else
            SendMessage(Handle, WM_SETREDRAW, 0, IntPtr.Zero)
            eventMask = SendMessage(Handle, EM_GETEVENTMASK, 0, IntPtr.Zero)
        End If
    End Sub

    Public Property Theme As EditorModes
        Get
            Return enuEditorMode
        End Get
        Set(ByVal value As EditorModes)
            ' Painting and the TextChanged handler are both held off, and the selection is
            ' collapsed to the start, before the new theme's colors are applied to all text.
            mbPaint = False

            _disableTextColor = True
            SelectionStart = 0
            SelectionLength = 0

            enuEditorMode = value
            SetDefaultColors()
            SetTextColor()
            _disableTextColor = False
            mbPaint = True

        End Set
    End Property

    ''' <summary>
    ''' Resets all text to the theme colors, then colors keywords, # comments and triple-quoted
    ''' blocks in that order; later passes overwrite earlier ones, so a keyword inside a comment or
    ''' triple-quoted block ends up in the comment color.
    ''' </summary>
    Private Sub SetTextColor()
        ' Saved before the selection is moved, because selecting the whole text scrolls the view.
        Dim Line As Integer = VScrollPos
        Dim selstart As Integer = Me.SelectionStart
        Me.SelectionStart = 1
        SelectionLength = Me.Text.Length
        SelectionBackColor = mTheme.Themes(enuEditorMode).BackColor
        SelectionColor = mTheme.Themes(enuEditorMode).ForeColor

        Dim c As Color = SelectionColor

        'Colorize =  RegEx Expression, Color, and ScrollPos   
        showMatch(Me.Text, SyntaxLanguage.regExpr, mTheme.Themes(enuEditorMode).KeyWordColor, 0)
        showMatch(Me.Text, Comment.regExpr, mTheme.Themes(enuEditorMode).Commentcolor, 0)
        showMatch(Me.Text, CommentFirst.regExpr, mTheme.Themes(enuEditorMode).CommentColorstart, 0)

        'restore caret and scroll position
        Me.SelectionStart = selstart
        SelectionLength = 0
        VScrollPos = Line

        ' Resets the selection colors so text typed next uses the theme's typing color, not the
        ' last match color.
        SetDefaultColors()

    End Sub

    Private Sub SetTextColorLine(ByVal startline As Integer, ByVal endline As Integer)
        Dim selstart As Integer = Me.SelectionStart
        Dim selLength As Integer = SelectionLength
        Dim LCount As Integer

        Dim match As Integer = 0
        Dim First As Integer = 0
        Dim Last As Integer = 0

        If startline > endline Then
            First = endline
            Last = startline
        Else
            First = startline
            Last = endline
        End If

        If Me.Lines.Count < 1 Then Exit Sub
        ' Since First is never above Last, this skips the whole call, rather than clipping it,
        ' when Last is past the final line.
        If Me.Lines.Count - 1 < First Or Last > Me.Lines.Count - 1 Then Exit Sub

        For LCount = First To Last
            Me.SelectionStart = Me.GetFirstCharIndexFromLine(LCount)
            Me.SelectionLength = Len(Me.Lines(LCount))


            SelectionColor = mTheme.Themes(enuEditorMode).ForeColor

            ' Match indexes are relative to the single line passed to showMatch, so the line's
            ' first character index is passed as the offset into the whole text.
            match = SelectionStart

            showMatch(Me.Lines(LCount), SyntaxLanguage.regExpr, mTheme.Themes(enuEditorMode).KeyWordColor, match)
            showMatch(Me.Lines(LCount), Comment.regExpr, mTheme.Themes(enuEditorMode).Commentcolor, match)



        Next
        Me.SelectionStart = selstart
        SelectionLength = 0
        SetDefaultColors()
    End Sub

    Private Sub SetDefaultColors()
        ' Declared as Object, so these member reads are resolved late at run time.
        Dim col As Object = mTheme.Themes(enuEditorMode)

        Me.BackColor = col.BackColor
        Me.ForeColor = col.ForeColor
        Me.SelectionBackColor = col.BackColor
        Me.SelectionColor = col.HighLightForeColor

    End Sub

    ''' <summary>
    ''' Colors every match of expr in text, case-insensitively; startPos shifts each match index
    ''' from text's coordinates into the control's, e.g. a match at 4 on a line starting at
    ''' character 120 is colored from 124.
    ''' </summary>
    Private Sub showMatch(ByVal text As String, ByVal expr As String, b As Color, ByVal startPos As Integer)

        Dim mc As MatchCollection = Regex.Matches(text, expr, RegexOptions.IgnoreCase)


        For Each m As Match In mc
            Me.SelectionStart = m.Index + startPos
            Me.SelectionLength = m.Length
            SelectionColor = b

        Next

    End Sub


    ''' <summary>
    ''' Exposed as Integer over a Boolean field: reading gives -1 when disabled and 0 otherwise, and
    ''' setting any nonzero value disables coloring.
    ''' </summary>
    Public Property DisableTextColor As Integer
        Get
            Return Me._disableTextColor
        End Get
        Set(value As Integer)
            Me._disableTextColor = value

        End Set
    End Property

    Private Sub TextBoxCodeEditor_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        If Me._disableTextColor = True Then Exit Sub

        mbPaint = False
        ' Static flag shared by all calls, guarding against re-entry while the handler's own
        ' selection changes and recoloring run.
        Static textChangedRunning As Boolean = False
        If textChangedRunning Then
            'Only run code when nothing happens.
        Else
            Dim selPosition As Integer
            textChangedRunning = True


            selPosition = VScrollPos



            If (_pasteDone) Then
                Debug.Print("Lines count:" + Me.Lines.Count.ToString)
                Debug.Print("Lines before:" + _pasteLinesBefore.ToString)
                Debug.Print("_pasteLine:" + _pasteLine.ToString)
                SetTextColorLine(_pasteLine, _pasteLine + (Me.Lines.Count - _pasteLinesBefore))
                _pasteDone = False
                mbPaint = True
                ' Returns to the view captured before the paste, not to where the paste left the
                ' caret.
                VScrollPos = _scrollpos
                _previousLine = _pasteLine

            Else
                Dim curpos As Integer = Me.GetLineFromCharIndex(Me.SelectionStart)
                SetTextColorLine(_previousLine, _previousLine)
                SetTextColorLine(curpos, curpos)
                _previousLine = curpos
                _pasteDone = False
                mbPaint = True
                VScrollPos = selPosition
            End If

            textChangedRunning = False
        End If

    End Sub

    Private Sub TextBoxCodeEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Comparison binds tighter than And, so this is Control pressed And key is V; the paste
        ' state is recorded in KeyDown, before the paste changes the text.
        If e.Control And e.KeyCode = Keys.V Then
            SetPasteDone()
        End If
    End Sub
    ''' <summary>
    ''' Public so a caller pasting by other means can record the paste state first; it must run
    ''' before the text changes for the line count and caret line to reflect the state before the
    ''' paste.
    ''' </summary>
    Public Sub SetPasteDone()
        _pasteDone = True
        _pasteLine = Me.GetLineFromCharIndex(Me.GetFirstCharIndexOfCurrentLine())
        _pasteLinesBefore = Me.Lines.Count
        _scrollpos = VScrollPos
    End Sub

End Class
