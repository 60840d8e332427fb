Imports TALMEBEX.IntrastateDualParticipation

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the program through the shell's own start code and drives the real screen.</summary>
Public Class ShellDriver
    Implements IDisposable

    Public ReadOnly Shell As ShellForm

    Public Sub New(Optional ByVal dataFile As String = "ShellData.xml")
        Shell = Program.Start(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, dataFile))
        Shell.Show()
        Pump()
    End Sub

    Public Shared Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Public Function OpenScreen() As OPIntrastateDualParticipation
        Menu("Intrastate Dual Participation").PerformClick()
        Pump()
        Return View
    End Function

    Public Function Menu(ByVal text As String) As ToolStripItem
        Return Shell.MenuBar.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = text)
    End Function

    Public ReadOnly Property View() As OPIntrastateDualParticipation
        Get
            Return Shell.MainWorkspace.Controls.OfType(Of OPIntrastateDualParticipation)().FirstOrDefault()
        End Get
    End Property

    Public ReadOnly Property Presenter() As IntrastateDualParticipationPresenter
        Get
            Return CType(GetType(OPIntrastateDualParticipation).GetField("_presenter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(View), IntrastateDualParticipationPresenter)
        End Get
    End Property

    Public Function Service(Of T)() As T
        Return Shell.RootWorkItem.Services.Get(Of T)(True)
    End Function

    Public Function GetData(Optional ByVal resolved As Boolean = False) As OPIntrastateDualParticipation
        If resolved Then View.rdoResolved.Checked = True
        View.btnGetData.PerformClick()
        Pump()
        Return View
    End Function

    Public ReadOnly Property Messages() As String()
        Get
            Return Shell.Messages.Items.Cast(Of String)().ToArray()
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Shell.Dispose()
        Pump()
    End Sub
End Class

''' <summary>Answers the message boxes the code under test shows while it is in use, and keeps their texts.</summary>
Public Class MessageBoxAnswer
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly _timer As New Timer() With {.Interval = 50}

    Public Sub New(ByVal answer As DialogResult)
        AddHandler _timer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                            Texts.Add(String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)) & " " & f.Text)
                                            f.DialogResult = answer
                                        End If
                                    Next
                                End Sub
        _timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
