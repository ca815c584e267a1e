''' <summary>
''' Console of a model compile on the unit: shows the compiler messages that arrive as UDP
''' datagrams of type 7 (Modelica.MODELICA_DecodeUDP).
''' </summary>
Friend Class frmModelicaCMD

    Private mblnDownload As Boolean

    ''' <summary>
    ''' Shows the console until it is closed. Returns True when the user chose "Download new model",
    ''' which is enabled once the unit reported the model compiled.
    ''' </summary>
    Public Function ShowWindow(ByVal TagName As String, ByRef owner As Form) As Boolean
        mblnDownload = False
        Me.Text = "Compile model " & TagName
        Label1.Text = "Compiling......"
        txtOutput.Text = ""
        Button1.Enabled = False
        Modelica.CompileWindow = Me
        Me.ShowDialog(owner)
        Modelica.CompileWindow = Nothing
        Return mblnDownload
    End Function

    ''' <summary>
    ''' State 0 adds compiler output, 1 = compiled (Download enabled), 2 = compile failed.
    ''' </summary>
    Public Sub AddMessage(ByVal State As Integer, ByVal Message As String)
        If Message <> "" Then txtOutput.AppendText(Replace(Replace(Message, vbCrLf, vbLf), vbLf, vbCrLf) & vbCrLf)
        If State = 1 Then
            Label1.Text = "Model compiled."
            Button1.Enabled = True
        ElseIf State = 2 Then
            Label1.Text = "Compile failed."
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        mblnDownload = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        mblnDownload = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmModelicaCMD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
