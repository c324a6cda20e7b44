Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Dalnolix.Wtr.Config.Entity
Imports Dalnolix.Wtr.Config.Service
Imports WtrDeviceStub

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's windows as a user would: each modal window that opens gets the first
''' answer that takes it, and message boxes are answered Yes with their texts kept in Msgs.
''' </summary>
Public MustInherit Class Ui
    Implements IDisposable

    Protected Const Norte As UInteger = 54100001UI, Sur As UInteger = 54100002UI

    Protected ReadOnly Msgs As New List(Of String)
    Protected ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Answers As New List(Of Func(Of Form, Boolean))
    Private ReadOnly m_Timer As New Windows.Forms.Timer With {.Interval = 50}
    Private m_Failure As Exception

    Protected Sub New()
        Environment.SetEnvironmentVariable("WTR_SEARCH_ADDRESS", "127.0.0.1")
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Directory.CreateDirectory(Dir)
        AddHandler m_Timer.Tick, AddressOf Answer
        m_Timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        Directory.Delete(Dir, True)
        If m_Failure IsNot Nothing Then Throw New Exception("An answer failed", m_Failure)
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Msgs.Add(text.GetValue(f))
                f.DialogResult = DialogResult.Yes
            ElseIf f.Modal AndAlso f.Visible Then
                Dim a As Func(Of Form, Boolean) = m_Answers.FirstOrDefault(Function(x) x(f))
                If a IsNot Nothing Then m_Answers.Remove(a)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The next modal window of type T gets Act.
    ''' </summary>
    Protected Sub Answer(Of T As Form)(Act As Action(Of T))
        m_Answers.Add(Function(f)
                          If Not TypeOf f Is T Then Return False
                          ' Outside the timer's tick, so that a window the answer opens gets answered too.
                          ' Mono drops what a BeginInvoke throws: the window is closed instead, and the test fails at its end.
                          f.BeginInvoke(New MethodInvoker(Sub()
                                                              Try
                                                                  Act(f)
                                                              Catch ex As Exception
                                                                  m_Failure = ex
                                                                  f.Close()
                                                              End Try
                                                          End Sub))
                          Return True
                      End Function)
    End Sub

    ''' <summary>
    ''' The file dialog Dlg, when it opens, picks File.
    ''' </summary>
    Protected Sub Answer(Dlg As FileDialog, File As String)
        m_Answers.Add(Function(f)
                          If f.Text <> Dlg.Title Then Return False
                          Dim Ctls As List(Of Control) = All(f)
                          For Each c As Control In Ctls.Where(Function(x) x.GetType() Is GetType(ComboBox))
                              c.Text = File
                          Next
                          f.BeginInvoke(New MethodInvoker(AddressOf Ctls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick))
                          Return True
                      End Function)
    End Sub

    Private Shared Function All(c As Control) As List(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x))).ToList()
    End Function

    ''' <summary>
    ''' Lets the windows work until Done holds, 20 s at most.
    ''' </summary>
    Protected Shared Sub Pump(Done As Func(Of Boolean))
        Dim until As Date = Date.UtcNow.AddSeconds(20)
        Do Until Done()
            Assert.True(Date.UtcNow < until, "timed out")
            Windows.Forms.Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Protected Shared Function Stand() As DeviceStub
        Return DeviceStub.Start(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.txt"))
    End Function

    Protected Shared Function Ident(Serial As UInteger) As EqpIdent
        Dim eqp As New EqpIdent With {.NumSerie = Serial}
        Assert.True(WtrCfgSrv.NetIdent(eqp, ""))
        Return eqp
    End Function

    ''' <summary>
    ''' A control, component or other private member of a window.
    ''' </summary>
    Protected Shared Function Get_(Of T)(Owner As Object, Name As String) As T
        ' A WithEvents field is a property.
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public
        Dim Field As FieldInfo = Owner.GetType().GetField(Name, Flags)
        Return If(Field IsNot Nothing, Field.GetValue(Owner), Owner.GetType().GetProperty(Name, Flags).GetValue(Owner))
    End Function

    Protected Shared Function Call_(Owner As Object, Name As String, ParamArray Args() As Object) As Object
        Return Owner.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, Args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(Owner, Args)
    End Function

    ''' <summary>
    ''' FormMain shown, with its first search done.
    ''' </summary>
    Protected Shared Function Main() As FormMain
        Dim f As New FormMain
        f.Show()
        Pump(Function() Not Get_(Of ComponentModel.BackgroundWorker)(f, "BW_Buscar").IsBusy AndAlso f.Cursor Is Cursors.Default)
        Return f
    End Function

    Protected Shared Function Rows(f As FormMain) As ListView.ListViewItemCollection
        Return Get_(Of ListView)(f, "LV_Equipos").Items
    End Function

    ''' <summary>
    ''' Selects the row of the device Serial.
    ''' </summary>
    Protected Shared Sub [Select](f As FormMain, Serial As UInteger)
        Dim lv As ListView = Get_(Of ListView)(f, "LV_Equipos")
        lv.SelectedItems.Clear()
        lv.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = TextoService.NumDeSerieToString(Serial)).Selected = True
    End Sub
End Class
