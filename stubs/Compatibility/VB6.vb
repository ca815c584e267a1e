' Stand-in for the Visual Basic 6 compatibility library (Microsoft.VisualBasic.Compatibility),
' which is not to be had under Mono. It holds only the members FirstGraph calls: the control
' arrays of the converted designers, Format, CopyArray, ShowForm, ListBoxItem and the few
' conversions the forms use.
Imports System.Collections
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Enum FormShowConstants
        Modeless = 0
        Modal = 1
    End Enum

    ''' <summary>Combo or list item with a text and a number (VB6 ItemData).</summary>
    Public Class ListBoxItem
        Public ItemString As String
        Public ItemData As Integer

        Public Sub New(ByVal lItemString As String, ByVal lItemData As Integer)
            ItemString = lItemString
            ItemData = lItemData
        End Sub

        Public Overrides Function ToString() As String
            Return ItemString
        End Function
    End Class

    Public Module Support

        Public Function CopyArray(ByVal Src As Array) As Array
            If Src Is Nothing Then Return Nothing
            Return CType(Src.Clone(), Array)
        End Function

        ''' <summary>
        ''' DayOfWeek and WeekOfYear are ignored here, unlike the library's Format, which passes
        ''' them on for week-dependent date formats, so such formats always count from Sunday and
        ''' January 1.
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "", Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            Return Strings.Format(Expression, Style)
        End Function

        Public Sub ShowForm(ByVal Form As Form, Optional ByVal Modal As Integer = FormShowConstants.Modeless, Optional ByVal OwnerForm As Form = Nothing)
            If Modal = FormShowConstants.Modal Then
                ' Mono leaves the other forms disabled when a modal form ends by Hide, as the
                ' converted forms do; they are enabled again here.
                Dim others As New List(Of Form)
                For Each f As Form In Application.OpenForms
                    If f IsNot Form AndAlso f.Enabled Then others.Add(f)
                Next
                Form.ShowDialog(OwnerForm)
                For Each f As Form In others
                    f.Enabled = True
                Next
            Else
                Form.Show(OwnerForm)
            End If
        End Sub

        Public Function GetItemData(ByVal ListBox As Control, ByVal Index As Integer) As Integer
            Dim o As Object = Items(ListBox)(Index)
            If TypeOf o Is ListBoxItem Then Return CType(o, ListBoxItem).ItemData
            Return 0
        End Function

        Public Function GetItemString(ByVal ListBox As Control, ByVal Index As Integer) As String
            Return Items(ListBox)(Index).ToString()
        End Function

        Private Function Items(ByVal c As Control) As IList
            If TypeOf c Is ComboBox Then Return CType(c, ComboBox).Items
            Return CType(c, ListBox).Items
        End Function

        ' A twip is 1/1440 inch; the screen is taken at 96 pixels an inch, 15 twips a pixel.
        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            ' Unlike the library, which takes the twips per pixel from the screen's real
            ' resolution, this stub always multiplies by 15, so on a screen at other than 96
            ' pixels an inch the results differ from the library's.
            Return X * 15
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            ' This is fixed at 15 twips a pixel too, unlike the library, which divides by the
            ' screen's actual twips per pixel.
            Return X / 15
        End Function

        Public Function FontChangeName(ByVal CurrentFont As Font, ByVal Name As String) As Font
            Return New Font(Name, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit)
        End Function

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Single) As Font
            Return New Font(CurrentFont.FontFamily, Size, CurrentFont.Style, CurrentFont.Unit)
        End Function
    End Module

    ''' <summary>Controls kept by index, as a VB6 control array.</summary>
    Public MustInherit Class BaseControlArray
        Inherits Component
        Implements ISupportInitialize, IEnumerable

        Protected ReadOnly Controls As New SortedDictionary(Of Short, Object)

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Sub SetIndexObj(ByVal o As Object, ByVal Index As Short)
            Controls(Index) = o
            HookUpControl(o)
        End Sub

        Protected Function GetIndexObj(ByVal o As Object) As Short
            For Each kv As KeyValuePair(Of Short, Object) In Controls
                If kv.Value Is o Then Return kv.Key
            Next
            Return -1
        End Function

        ''' <summary>Forwards the events of a new element to the array's own events.</summary>
        Protected Overridable Sub HookUpControl(ByVal o As Object)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Controls.Count
            End Get
        End Property

        Public Function UBound() As Short
            Dim u As Short = -1
            For Each k As Short In Controls.Keys
                u = k
            Next
            Return u
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Controls.Values.GetEnumerator()
        End Function
    End Class

    Public Class LabelArray
        Inherits BaseControlArray
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Public Sub SetIndex(ByVal o As Label, ByVal Index As Short)
            SetIndexObj(o, Index)
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As Short) As Label
            Get
                Return CType(Controls(Index), Label)
            End Get
        End Property
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray
        Public Event Enter As EventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Public Sub SetIndex(ByVal o As TextBox, ByVal Index As Short)
            SetIndexObj(o, Index)
        End Sub
        Public Function GetIndex(ByVal o As TextBox) As Short
            Return GetIndexObj(o)
        End Function
        Default Public ReadOnly Property Item(ByVal Index As Short) As TextBox
            Get
                Return CType(Controls(Index), TextBox)
            End Get
        End Property
        Protected Overrides Sub HookUpControl(ByVal o As Object)
            Dim t As TextBox = CType(o, TextBox)
            AddHandler t.Enter, Sub(s, e) RaiseEvent Enter(s, e)
            AddHandler t.KeyPress, Sub(s, e) RaiseEvent KeyPress(s, e)
        End Sub
    End Class

    Public Class ComboBoxArray
        Inherits BaseControlArray
        Public Event SelectedIndexChanged As EventHandler
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Public Sub SetIndex(ByVal o As ComboBox, ByVal Index As Short)
            SetIndexObj(o, Index)
        End Sub
        Public Function GetIndex(ByVal o As ComboBox) As Short
            Return GetIndexObj(o)
        End Function
        Default Public ReadOnly Property Item(ByVal Index As Short) As ComboBox
            Get
                Return CType(Controls(Index), ComboBox)
            End Get
        End Property
        Protected Overrides Sub HookUpControl(ByVal o As Object)
            AddHandler CType(o, ComboBox).SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(s, e)
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits BaseControlArray
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Public Sub SetIndex(ByVal o As CheckBox, ByVal Index As Short)
            SetIndexObj(o, Index)
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As Short) As CheckBox
            Get
                Return CType(Controls(Index), CheckBox)
            End Get
        End Property
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Public Sub SetIndex(ByVal o As RadioButton, ByVal Index As Short)
            SetIndexObj(o, Index)
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As Short) As RadioButton
            Get
                Return CType(Controls(Index), RadioButton)
            End Get
        End Property
    End Class

    Public Class GroupBoxArray
        Inherits BaseControlArray
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Public Sub SetIndex(ByVal o As GroupBox, ByVal Index As Short)
            SetIndexObj(o, Index)
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As Short) As GroupBox
            Get
                Return CType(Controls(Index), GroupBox)
            End Get
        End Property
    End Class

    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray
        Public Event Click As EventHandler
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Public Sub SetIndex(ByVal o As ToolStripMenuItem, ByVal Index As Short)
            SetIndexObj(o, Index)
        End Sub
        Public Function GetIndex(ByVal o As ToolStripMenuItem) As Short
            Return GetIndexObj(o)
        End Function
        Default Public ReadOnly Property Item(ByVal Index As Short) As ToolStripMenuItem
            Get
                Return CType(Controls(Index), ToolStripMenuItem)
            End Get
        End Property
        Protected Overrides Sub HookUpControl(ByVal o As Object)
            AddHandler CType(o, ToolStripMenuItem).Click, Sub(s, e) RaiseEvent Click(s, e)
        End Sub

        ''' <summary>Makes element Index as a copy of element 0, placed after the last element.</summary>
        Public Sub Load(ByVal Index As Short)
            Dim first As ToolStripMenuItem = Item(0)
            Dim last As ToolStripMenuItem = Item(UBound())
            Dim n As New ToolStripMenuItem(first.Text)
            n.Name = first.Name & "_" & Index
            n.Visible = first.Visible
            n.Enabled = first.Enabled
            Dim items As ToolStripItemCollection = last.Owner.Items
            If last.OwnerItem IsNot Nothing Then items = CType(last.OwnerItem, ToolStripDropDownItem).DropDownItems
            items.Insert(items.IndexOf(last) + 1, n)
            SetIndex(n, Index)
        End Sub

        Public Sub Unload(ByVal Index As Short)
            Dim o As ToolStripMenuItem = Item(Index)
            Controls.Remove(Index)
            If o.Owner IsNot Nothing Then o.Owner.Items.Remove(o)
            o.Dispose()
        End Sub
    End Class

End Namespace
