' Stands in for the VSTO ribbon runtime (Microsoft.Office.Tools.Ribbon in Microsoft.Office.Tools.Common):
' the ribbon base class, its factory, the ribbon collection, tabs, groups and controls.
' Every component raises PropertyChanged when a shown property changes, so the host can keep its window in step.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace Microsoft.Office.Tools.Ribbon

    Public Enum RibbonControlIdType
        Custom
        Office
    End Enum

    ' The id of a tab; ToString gives the id that IRibbonUI.ActivateTab takes.
    Public Class RibbonControlId
        Private ReadOnly mOwner As RibbonComponent
        Public Property ControlIdType As RibbonControlIdType = RibbonControlIdType.Custom

        Friend Sub New(owner As RibbonComponent)
            mOwner = owner
        End Sub

        Public Overrides Function ToString() As String
            Return mOwner.Name
        End Function
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
        Public ReadOnly Property Control As RibbonControl
        Public Sub New(control As RibbonControl)
            Me.Control = control
        End Sub
    End Class

    Public Delegate Sub RibbonControlEventHandler(sender As Object, e As RibbonControlEventArgs)

    Public Class RibbonUIEventArgs
        Inherits EventArgs
        Public ReadOnly Property RibbonUI As Microsoft.Office.Core.IRibbonUI
        Public Sub New(ribbonUI As Microsoft.Office.Core.IRibbonUI)
            Me.RibbonUI = ribbonUI
        End Sub
    End Class

    Public Delegate Sub RibbonUIEventHandler(sender As Object, e As RibbonUIEventArgs)

    ' A list that tells its owner when it changes.
    Public Class RibbonList(Of T)
        Inherits Collection(Of T)
        Private ReadOnly mOnAdd As Action(Of T)
        Private ReadOnly mOnChange As Action

        Friend Sub New(onAdd As Action(Of T), onChange As Action)
            mOnAdd = onAdd
            mOnChange = onChange
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If mOnAdd IsNot Nothing Then mOnAdd(item)
            If mOnChange IsNot Nothing Then mOnChange()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            If mOnAdd IsNot Nothing Then mOnAdd(item)
            If mOnChange IsNot Nothing Then mOnChange()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If mOnChange IsNot Nothing Then mOnChange()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If mOnChange IsNot Nothing Then mOnChange()
        End Sub
    End Class

    ' Common part of tabs, groups, controls and drop-down items.
    Public MustInherit Class RibbonComponent
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private mLabel As String = ""
        Private mVisible As Boolean = True
        Private mEnabled As Boolean = True

        Public Property Name As String = ""
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Property Image As System.Drawing.Image
        Public Property ShowImage As Boolean
        Public Property Tag As Object

        Public Property Label As String
            Get
                Return mLabel
            End Get
            Set(value As String)
                If value <> mLabel Then
                    mLabel = value
                    OnPropertyChanged("Label")
                End If
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                If value <> mVisible Then
                    mVisible = value
                    OnPropertyChanged("Visible")
                End If
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(value As Boolean)
                If value <> mEnabled Then
                    mEnabled = value
                    OnPropertyChanged("Enabled")
                End If
            End Set
        End Property

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ' The designer brackets its set-up with these; nothing to lay out here.
        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public MustInherit Class RibbonControl
        Inherits RibbonComponent
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent

        Public ReadOnly Property ControlId As RibbonControlId
        Public ReadOnly Property Groups As IList(Of RibbonGroup)
        Friend Property Ribbon As RibbonBase

        Friend Sub New()
            ControlId = New RibbonControlId(Me)
            Groups = New RibbonList(Of RibbonGroup)(Nothing, Sub() OnPropertyChanged("Groups"))
        End Sub

        ' The ribbon's UI, through which a tab is activated.
        Public ReadOnly Property RibbonUI As Microsoft.Office.Core.IRibbonUI
            Get
                If Ribbon Is Nothing Then Return Nothing
                Return Ribbon.RibbonUI
            End Get
        End Property
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent

        Public ReadOnly Property Items As IList(Of RibbonControl)

        Friend Sub New()
            Items = New RibbonList(Of RibbonControl)(Nothing, Sub() OnPropertyChanged("Items"))
        End Sub
    End Class

    Public Class RibbonButton
        Inherits RibbonControl

        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Public Property Description As String

        Public Event Click As RibbonControlEventHandler

        Friend Sub New()
        End Sub

        ' A person clicks the button.
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonCheckBox
        Inherits RibbonControl

        Private mChecked As Boolean

        Public Event Click As RibbonControlEventHandler

        Friend Sub New()
        End Sub

        Public Property Checked As Boolean
            Get
                Return mChecked
            End Get
            Set(value As Boolean)
                If value <> mChecked Then
                    mChecked = value
                    OnPropertyChanged("Checked")
                End If
            End Set
        End Property

        ' A person clicks the box: it toggles, then Click is raised.
        Public Sub PerformClick()
            Checked = Not Checked
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonEditBox
        Inherits RibbonControl

        Private mText As String = ""

        Public Property SizeString As String

        Friend Sub New()
        End Sub

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value <> mText Then
                    mText = value
                    OnPropertyChanged("Text")
                End If
            End Set
        End Property
    End Class

    Public Class RibbonDropDownItem
        Inherits RibbonComponent

        Friend Sub New()
        End Sub
    End Class

    Public Class RibbonDropDown
        Inherits RibbonControl

        Private mSelectedItemIndex As Integer

        Public Property SizeString As String
        Public ReadOnly Property Items As IList(Of RibbonDropDownItem)

        Public Event SelectionChanged As RibbonControlEventHandler

        Friend Sub New()
            Items = New RibbonList(Of RibbonDropDownItem)(Nothing, AddressOf ItemsChanged)
        End Sub

        Private Sub ItemsChanged()
            If mSelectedItemIndex >= Items.Count Then mSelectedItemIndex = 0
            OnPropertyChanged("Items")
        End Sub

        Public Property SelectedItemIndex As Integer
            Get
                Return mSelectedItemIndex
            End Get
            Set(value As Integer)
                If value < 0 OrElse (value > 0 AndAlso value >= Items.Count) Then
                    Throw New ArgumentOutOfRangeException("SelectedItemIndex")
                End If
                If value <> mSelectedItemIndex Then
                    mSelectedItemIndex = value
                    OnPropertyChanged("SelectedItemIndex")
                End If
            End Set
        End Property

        Public ReadOnly Property SelectedItem As RibbonDropDownItem
            Get
                If mSelectedItemIndex < Items.Count Then Return Items(mSelectedItemIndex)
                Return Nothing
            End Get
        End Property

        ' A person picks an item.
        Public Sub PerformSelect(index As Integer)
            SelectedItemIndex = index
            RaiseEvent SelectionChanged(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    ' Makes the ribbon's parts; it also keeps the ribbons constructed with it (for RibbonCollectionBase).
    Public Class RibbonFactory
        Friend ReadOnly Ribbons As New List(Of RibbonBase)

        Friend Sub New()
        End Sub

        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function

        Public Function CreateRibbonCheckBox() As RibbonCheckBox
            Return New RibbonCheckBox()
        End Function

        Public Function CreateRibbonEditBox() As RibbonEditBox
            Return New RibbonEditBox()
        End Function

        Public Function CreateRibbonDropDown() As RibbonDropDown
            Return New RibbonDropDown()
        End Function

        Public Function CreateRibbonDropDownItem() As RibbonDropDownItem
            Return New RibbonDropDownItem()
        End Function
    End Class

    ' The ribbon's UI: ActivateTab asks the host (through ActivateTabRequested) to select a tab.
    Friend Class RibbonUIHost
        Implements Microsoft.Office.Core.IRibbonUI

        Private ReadOnly mRibbon As RibbonBase

        Public Sub New(ribbon As RibbonBase)
            mRibbon = ribbon
        End Sub

        ''' <summary>
        ''' Office itself switches the window to the named tab. Here the call only raises
        ''' ActivateTabRequested, so no tab is selected unless a handler of that event does it.
        ''' </summary>
        Public Sub ActivateTab(ControlID As String) Implements Microsoft.Office.Core.IRibbonUI.ActivateTab
            mRibbon.OnActivateTab(ControlID)
        End Sub
    End Class

    Public Class RibbonBase
        Inherits System.ComponentModel.Component

        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As IList(Of RibbonTab)
        Public ReadOnly Property RibbonUI As Microsoft.Office.Core.IRibbonUI
        Public Property Name As String
        Public Property RibbonType As String

        ''' <summary>
        ''' Load is raised here only when RaiseLoad is called. In VSTO, the runtime raises it when
        ''' Office loads the ribbon.
        ''' </summary>
        Public Event Load As RibbonUIEventHandler
        ' Raised by RibbonUI.ActivateTab with the id (RibbonTab.ControlId.ToString) of the tab to select.
        Public Event ActivateTabRequested(controlId As String)

        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
            Tabs = New RibbonList(Of RibbonTab)(Sub(t) t.Ribbon = Me, Nothing)
            RibbonUI = New RibbonUIHost(Me)
            factory.Ribbons.Add(Me)
        End Sub

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Friend Sub OnActivateTab(controlId As String)
            RaiseEvent ActivateTabRequested(controlId)
        End Sub

        Friend Sub RaiseLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs(RibbonUI))
        End Sub
    End Class

    Public Class RibbonCollectionBase
        Private ReadOnly mFactory As RibbonFactory

        Public Sub New(factory As RibbonFactory)
            mFactory = factory
        End Sub

        ' The ribbon of type T constructed with this collection's factory.
        Public Function GetRibbon(Of T As RibbonBase)() As T
            Return mFactory.Ribbons.OfType(Of T)().FirstOrDefault()
        End Function
    End Class

End Namespace
