' Stands in for the maker's shared DataMining criteria forms and lookup pick list: the two plain dialogs of the
' DataMining stand-in (see DmStandIn.vb). frmDmStandIn shows a code and what it was given, with OK and Cancel (or
' two choices and Cancel); frmDmLookup is a pick list of code and description, with the Using and module it was
' given, and OK and Cancel.
Imports System.Drawing
Imports System.Windows.Forms

Namespace FenbeNix.DataMining

    Friend Class frmDmStandIn
        Inherits Form

        ' 0 = Cancel, 1 = OK (or the first choice), 2 = the second choice.
        Friend Answer As Integer

        Friend Sub New(code As String, details As IEnumerable(Of String), choices As String())
            Name = "frmDmStandIn"
            Text = "Data Mining: " & code
            StartPosition = FormStartPosition.CenterScreen
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ClientSize = New Size(460, 260)

            Dim txt As New TextBox With {.Name = "txtDetails", .Multiline = True, .ReadOnly = True,
                .ScrollBars = ScrollBars.Vertical, .Location = New Point(12, 12), .Size = New Size(436, 196),
                .Text = String.Join(Environment.NewLine, details)}
            Controls.Add(txt)

            Dim texts As String() = If(choices, New String() {"OK"})
            Dim x As Integer = 12
            For i As Integer = 0 To texts.Length - 1
                Dim answerOfButton As Integer = i + 1
                Dim btn As New Button With {.Name = "btnChoice" & answerOfButton, .Text = texts(i), .AutoSize = True,
                                            .Location = New Point(x, 220)}
                AddHandler btn.Click, Sub() SetAnswer(answerOfButton)
                Controls.Add(btn)
                If i = 0 Then AcceptButton = btn
                x += Math.Max(btn.PreferredSize.Width, 75) + 8
            Next
            Dim cancel As New Button With {.Name = "btnCancel", .Text = "Cancel", .Location = New Point(373, 220), .Size = New Size(75, 25)}
            AddHandler cancel.Click, Sub() SetAnswer(0)
            Controls.Add(cancel)
            CancelButton = cancel
        End Sub

        Private Sub SetAnswer(value As Integer)
            Answer = value
            DialogResult = If(value = 0, DialogResult.Cancel, DialogResult.OK)
        End Sub

    End Class

    Friend Class frmDmLookup
        Inherits Form

        Private ReadOnly mCodes As New List(Of String)
        Private ReadOnly mList As ListBox

        Friend Sub New(field As String, given As String, rows As IEnumerable(Of String()))
            Name = "frmDmLookup"
            Text = "Lookup: " & field
            StartPosition = FormStartPosition.CenterScreen
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ClientSize = New Size(360, 300)

            mList = New ListBox With {.Name = "lstValues", .Location = New Point(12, 12), .Size = New Size(336, 240),
                                      .IntegralHeight = False}
            For Each row In rows
                mCodes.Add(row(0))
                mList.Items.Add(row(0) & " - " & row(1))
            Next
            AddHandler mList.DoubleClick, Sub() If mList.SelectedIndex >= 0 Then DialogResult = DialogResult.OK
            Controls.Add(mList)
            Controls.Add(New Label With {.Name = "lblGiven", .Text = given, .Location = New Point(12, 268), .AutoSize = True})

            Dim ok As New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(192, 264), .Size = New Size(75, 25),
                                       .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Name = "btnCancel", .Text = "Cancel", .Location = New Point(273, 264), .Size = New Size(75, 25),
                                           .DialogResult = DialogResult.Cancel}
            Controls.Add(ok)
            Controls.Add(cancel)
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        ' The code of the chosen row, or "" when none is chosen.
        Friend ReadOnly Property SelectedCode As String
            Get
                If mList.SelectedIndex < 0 Then Return ""
                Return mCodes(mList.SelectedIndex)
            End Get
        End Property

    End Class

End Namespace
