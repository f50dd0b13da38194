Imports System.Data.SqlClient
Imports System.Reflection
Imports FenbeNix.Common

' What the tests share: the logon as the start builds it, a scalar query, the private members
' the screens' handlers are, and message boxes and dialogs answered as they open.
Public Module TestHelpers

    Public ReadOnly Messages As New List(Of String)
    Public DialogAnswer As DialogResult = DialogResult.Yes
    ' Called for each other form shown modally while a test waits in it (dialogs of the stand-ins).
    Public DialogHandler As Action(Of Form)
    Private mTimer As Timer

    Public Function Logon() As clsDatabaseLogon
        Return modMain.CreateLogon()
    End Function

    Public Function Scalar(strSQL As String, ParamArray objParams() As Object) As Object
        Using cn As New SqlConnection(Logon().ConnectString)
            cn.Open()
            Dim cm As New SqlCommand(strSQL, cn)
            For i As Integer = 0 To objParams.Length - 1
                cm.Parameters.AddWithValue("@P" & i, objParams(i))
            Next
            Return cm.ExecuteScalar()
        End Using
    End Function

    Public Function CallPrivate(obj As Object, strName As String, ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(obj, args)
    End Function

    Public Function GetPrivate(obj As Object, strName As String) As Object
        Return obj.GetType().GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(obj)
    End Function

    ' From now on, on this thread, each message box is answered with DialogAnswer and its text kept.
    Public Sub AnswerDialogs()
        Messages.Clear()
        If mTimer IsNot Nothing Then mTimer.Dispose()
        mTimer = New Timer With {.Interval = 50}
        AddHandler mTimer.Tick, AddressOf Answer
        mTimer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If frm.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(frm.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)))
                frm.DialogResult = DialogAnswer
            ElseIf frm.Modal AndAlso DialogHandler IsNot Nothing Then
                DialogHandler(frm)
            End If
        Next
    End Sub

End Module
