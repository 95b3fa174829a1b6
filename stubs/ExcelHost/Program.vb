' Stands in for Excel starting with the add-in loaded: ExcelHost.exe <path of the add-in dll>.
' As Excel does, it runs the add-in in an application domain of its own, where the add-in's folder
' serves the assemblies the add-in names.
Imports System.Windows.Forms

Namespace ExcelHost

    Public Module Program
        <STAThread>
        Public Sub Main(args As String())
            Dim domain = AppDomain.CreateDomain("Excel add-in", Nothing, AppDomain.CurrentDomain.SetupInformation)
            domain.SetData("AddIn", IO.Path.GetFullPath(args(0)))
            domain.DoCallBack(AddressOf RunAddIn)
        End Sub

        Private Sub RunAddIn()
            Dim addIn = CStr(AppDomain.CurrentDomain.GetData("AddIn"))
            AddHandler AppDomain.CurrentDomain.AssemblyResolve,
                Function(sender, e)
                    Dim file = IO.Path.Combine(IO.Path.GetDirectoryName(addIn), New Reflection.AssemblyName(e.Name).Name & ".dll")
                    Return If(IO.File.Exists(file), Reflection.Assembly.LoadFrom(file), Nothing)
                End Function
            System.Windows.Forms.Application.EnableVisualStyles()
            Dim window As HostWindow
            Try
                window = HostWindow.Launch(Reflection.Assembly.LoadFrom(addIn))
            Catch ex As Exception
                MessageBox.Show(ex.ToString(), "Microsoft Excel", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
            System.Windows.Forms.Application.Run(window)
        End Sub
    End Module

End Namespace
