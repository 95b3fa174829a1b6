' Stands in for Excel starting with the add-in loaded: ExcelHost.exe <path of the add-in dll>.
Imports System.Windows.Forms

Namespace ExcelHost

    Public Module Program
        <STAThread>
        Public Sub Main(args As String())
            System.Windows.Forms.Application.EnableVisualStyles()
            Dim window As HostWindow
            Try
                window = HostWindow.Launch(Reflection.Assembly.LoadFrom(args(0)))
            Catch ex As Exception
                MessageBox.Show(ex.ToString(), "Microsoft Excel", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
            System.Windows.Forms.Application.Run(window)
        End Sub
    End Module

End Namespace
