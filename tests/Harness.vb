Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Form1 created and shown as the program does; a timer answers every window it opens (message
''' boxes, the input box, the save dialog), recording its title and texts: Choose picks in it,
''' Reply is typed in its first text box, if it has one, and then its default button is pressed;
''' with neither it is closed.
''' </summary>
Public Class Session
    Implements IDisposable

    Public ReadOnly Form As New MapAPI.Form1
    Public ReadOnly Dialogs As New List(Of String)
    Public Reply As String
    Public Choose As Action(Of Form)
    Private ReadOnly closer As New Timer With {.Interval = 100}

    Public Sub New(Optional ByVal reply As String = Nothing)
        Me.Reply = reply
        AddHandler closer.Tick, AddressOf Answer
        closer.Start()
        Form.Show()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f Is Form Then Continue For
            Dialogs.Add(f.Text & "|" & String.Join("|", All(f).Select(Function(c) c.Text).Where(Function(t) t <> "")))
            Dim box = All(f).OfType(Of TextBox)().FirstOrDefault()
            If Choose IsNot Nothing Then
                Choose(f)
            ElseIf Reply IsNot Nothing Then
                If box IsNot Nothing Then box.Text = Reply
            Else
                f.Close()
                Continue For
            End If
            f.AcceptButton.PerformClick()
        Next
    End Sub

    Public Shared Function All(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    ''' <summary>
    ''' Clicks a label, as a user does on Set1, Set2 and "Distance km:"; on a link, raise is
    ''' "OnLinkClicked" and e names the link.
    ''' </summary>
    Public Shared Sub Click(ByVal label As Control, Optional ByVal raise As String = "OnClick", Optional ByVal e As EventArgs = Nothing)
        label.GetType().GetMethod(raise, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(label, {If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>The ordinate at point i of curve c on the graph.</summary>
    Public Function Y(ByVal i As Integer, Optional ByVal c As Integer = 0) As Double
        Return Form.zgc1.GraphPane.CurveList(c).Points(i).Y
    End Function

    ''' <summary>The value in row i of the table a/g, F0, TC*, Tr.</summary>
    Public Function Param(ByVal i As Integer) As Double
        Return CDbl(Form.param.Rows(i).Cells(1).Value)
    End Function

    Public Const g As Double = 9.81
    ''' <summary>The coordinates in the window at start.</summary>
    Public Const Lat0 As Double = 45.82163, Lon0 As Double = 13.486897

    ''' <summary>
    ''' The 1/d-weighted mean of column col over the four grid nodes nearest to (Lat0, Lon0), from
    ''' a grid file in the program's folder; maxId is the largest id of the four.
    ''' </summary>
    Public Shared Function Nearest4(ByVal file As String, ByVal headerLines As Integer, ByVal col As Integer, Optional ByRef maxId As Integer = 0) As Double
        Dim rad = Math.PI / 180
        Dim rows = IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file)).Skip(headerLines).
            Select(Function(l) l.Split({";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) Double.Parse(x, Globalization.CultureInfo.InvariantCulture)).ToArray()).
            Select(Function(r) New With {.r = r, .d = 6371 * Math.Acos(Math.Min(1, Math.Sin(Lat0 * rad) * Math.Sin(r(2) * rad) + Math.Cos(Lat0 * rad) * Math.Cos(r(2) * rad) * Math.Cos((Lon0 - r(1)) * rad)))}).
            OrderBy(Function(n) n.d).Take(4).ToArray()
        maxId = CInt(rows.Max(Function(n) n.r(0)))
        Return rows.Sum(Function(n) n.r(col) / n.d) / rows.Sum(Function(n) 1 / n.d)
    End Function

    ''' <summary>a/g, F0 and TC* at (Lat0, Lon0) from the grid's triplet at column col.</summary>
    Public Shared Function Ntc(ByVal col As Integer, Optional ByRef maxId As Integer = 0) As Double()
        Return {Nearest4("mappaItalia.csv", 3, col, maxId) / g, Nearest4("mappaItalia.csv", 3, col + 1), Nearest4("mappaItalia.csv", 3, col + 2)}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Stop()
        Form.Close()
        Form.Dispose()
    End Sub
End Class
