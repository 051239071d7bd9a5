Imports System.Data.SqlClient
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The program's own connection (HotelMain.Program.OpenDatabase over the tests' BHM05.INI).</summary>
Friend Module Db
    Function Open() As SqlConnection
        Return HotelMain.Program.OpenDatabase(New SyviVex.BLHotelINI)
    End Function

    Function Scalar(conn As SqlConnection, sql As String, ParamArray values As Object()) As Object
        Dim cmd As New SqlCommand(sql, conn)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd.ExecuteScalar()
    End Function

    Function Unique(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function
End Module

''' <summary>
''' Answers the modal dialogs that the code under test opens: every message box is recorded and
''' answered OK; each other dialog is handed to the next step, in order (a dialog with no step left
''' is cancelled).
''' </summary>
Friend Class Dialogs
    Implements IDisposable
    Private ReadOnly Steps As Queue(Of Action(Of Form))
    Private ReadOnly Seen As New HashSet(Of Form)
    Public ReadOnly Messages As New List(Of String)
    Private WithEvents Clock As New Timer With {.Interval = 30}

    Sub New(ParamArray steps As Action(Of Form)())
        Me.Steps = New Queue(Of Action(Of Form))(steps)
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        Seen.RemoveWhere(Function(f) Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            If Not f.Modal OrElse Seen.Contains(f) Then Continue For
            Seen.Add(f)
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(f)))
                f.Controls.OfType(Of Button).First().PerformClick()
            ElseIf Steps.Count > 0 Then
                Dim stepToRun = Steps.Dequeue()
                f.BeginInvoke(New Action(Sub() stepToRun(f)))
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>Types into the named boxes of a dialog (its fields, properties or named controls), then clicks its button.</summary>
    Shared Function Fill(button As String, ParamArray pairs As String()) As Action(Of Form)
        Return Sub(f)
                   For i = 0 To pairs.Length - 1 Step 2
                       CType(Control(f, pairs(i)), Control).Text = pairs(i + 1)
                   Next
                   CType(Control(f, button), Button).PerformClick()
               End Sub
    End Function

    Shared Function Control(f As Form, name As String) As Object
        Dim field = f.GetType().GetField(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If field IsNot Nothing Then Return field.GetValue(f)
        Dim prop = f.GetType().GetProperty(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        Return If(prop IsNot Nothing, prop.GetValue(f), f.Controls.Find(name, True).FirstOrDefault())
    End Function

    ''' <summary>The visible controls of a dialog that overlap another or reach past its client area.</summary>
    Shared Function Overlaps(f As Form) As List(Of String)
        Dim shown = f.Controls.Cast(Of Control).Where(Function(c) c.Visible).ToList()
        Dim found As New List(Of String)
        For i = 0 To shown.Count - 1
            If Not f.ClientRectangle.Contains(shown(i).Bounds) Then found.Add(shown(i).Name)
            For j = i + 1 To shown.Count - 1
                If shown(i).Bounds.IntersectsWith(shown(j).Bounds) Then found.Add(shown(i).Name & "/" & shown(j).Name)
            Next
        Next
        Return found
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Dispose()
    End Sub
End Class
