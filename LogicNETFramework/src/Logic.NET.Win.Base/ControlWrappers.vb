Imports System.Drawing

Namespace Logic.NET.Win.Base

    ''' <summary>
    ''' The UI-less state of one control. Every change of a bound property raises PropertyChanged
    ''' (and VisibleChanged/EnabledChanged), so a real control bound to it follows it.
    ''' </summary>
    Public Class LogicClassControlBase
        ''' <summary>
        ''' Holds only the properties routed through GetValue and SetValue (Text, Visible, Enabled,
        ''' Checked, SelectedIndex); a missing key means the property still has its default.
        ''' </summary>
        Private ReadOnly Values As New Dictionary(Of String, Object)

        Public Event PropertyChanged(ByVal Sender As Object, ByVal PropertyName As String)
        Public Event VisibleChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Public Event EnabledChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Public Event FocusRequested(ByVal Sender As Object, ByVal e As EventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal Owner As LogicFormWrapper)
            Me.Owner = Owner
        End Sub

        Public ReadOnly Property Owner As LogicFormWrapper

        ''' <summary>
        ''' A name never set returns DefaultValue, so a new control reads Visible and Enabled as
        ''' True and Text as an empty string.
        ''' </summary>
        Protected Function GetValue(ByVal Name As String, ByVal DefaultValue As Object) As Object
            Dim Value As Object = Nothing
            Return If(Values.TryGetValue(Name, Value), Value, DefaultValue)
        End Function

        ''' <summary>
        ''' The change is skipped only when the key already holds an equal value; a first set always
        ''' raises, so setting Visible to True on a new control raises PropertyChanged although it
        ''' already read True.
        ''' </summary>
        Protected Sub SetValue(ByVal Name As String, ByVal Value As Object)
            If Values.ContainsKey(Name) AndAlso Object.Equals(Values(Name), Value) Then Exit Sub
            Values(Name) = Value
            OnPropertyChanged(Name)
        End Sub

        ''' <summary>
        ''' PropertyChanged goes first, then VisibleChanged or EnabledChanged for those two names;
        ''' subclasses also call this for Items and Checked, which are not kept in Values.
        ''' </summary>
        Protected Sub OnPropertyChanged(ByVal Name As String)
            RaiseEvent PropertyChanged(Me, Name)
            Select Case Name
                Case "Visible" : RaiseEvent VisibleChanged(Me, EventArgs.Empty)
                Case "Enabled" : RaiseEvent EnabledChanged(Me, EventArgs.Empty)
            End Select
        End Sub

        ''' <summary>
        ''' These plain properties bypass SetValue, so changing them raises no event and a bound
        ''' control is not told.
        ''' </summary>
        Public Property Name As String
        Public Property Location As Point
        Public Property Size As Size
        Public Property TabIndex As Integer
        Public Property Dock As LogicDockStyle
        Public Property Font As Font
        Public Property UseVisualStyleBackColor As Boolean

        Public Overridable Property Text As String
            Get
                Return CStr(GetValue("Text", ""))
            End Get
            Set(value As String)
                ' Nothing is stored as an empty string, so the getter never returns Nothing.
                SetValue("Text", If(value, ""))
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return CBool(GetValue("Visible", True))
            End Get
            Set(value As Boolean)
                SetValue("Visible", value)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return CBool(GetValue("Enabled", True))
            End Get
            Set(value As Boolean)
                SetValue("Enabled", value)
            End Set
        End Property

        ''' <summary>
        ''' Reads the stored or default Visible and Enabled, so a new control can take focus.
        ''' </summary>
        Public ReadOnly Property CanFocus As Boolean
            Get
                Return Visible AndAlso Enabled
            End Get
        End Property

        ''' <summary>
        ''' Only raises FocusRequested; it does not check CanFocus.
        ''' </summary>
        Public Sub Focus()
            RaiseEvent FocusRequested(Me, EventArgs.Empty)
        End Sub

        Public Sub SuspendLayout()
        End Sub
    End Class

    ''' <summary>
    ''' Has only the parameterless constructor, so its Owner stays Nothing.
    ''' </summary>
    Public Class ClassLogicContainerWrapper
        Inherits LogicClassControlBase
    End Class

    Public Class ClassLogicLabelWrapper
        Inherits LogicClassControlBase
        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
        End Sub
        Public Property TextAlign As LogicContentAlignment
        Public Property Borderstyle As LogicControlBorderStyle
    End Class

    Public Class ClassLogicTextBoxWrapper
        Inherits LogicClassControlBase
        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
        End Sub
        Public Property [Readonly] As Boolean
        Public Property CharacterCasing As LogicCharacterCasing
        Public Property TextAlign As LogicHorizontalAlignment
    End Class

    ''' <summary>
    ''' FormatNumber, DecimalLength, AllowDecimal and ActAsTextBox are plain stored settings;
    ''' nothing in this class applies them to Text.
    ''' </summary>
    Public Class ClassLogicNumericTextboxWrapper
        Inherits ClassLogicTextBoxWrapper
        Public Enum NumFormat
            Int
            Number
            NumberWithNegative
        End Enum
        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
        End Sub
        Public Property FormatNumber As NumFormat
        Public Property DecimalLength As Short
        Public Property AllowDecimal As Boolean
        Public Property ActAsTextBox As Boolean
    End Class

    ''' <summary>
    ''' The date settings below are plain stored values; nothing here checks Text against them or
    ''' raises an event when they change.
    ''' </summary>
    Public Class ClassLogicDateControlWrapper
        Inherits ClassLogicTextBoxWrapper
        Public Enum DateFormatEnum
            DDMMYYYY
            DDMMMYYYY
        End Enum
        Public Enum ReturnMMYYDateAsEnum
            YYYYMMmmDD
            YYYYMM
        End Enum
        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
        End Sub
        Public Property DateFormat As DateFormatEnum
        Public Property ReturnMMYYDateAs As ReturnMMYYDateAsEnum
        Public Property PromptInvalidDate As Boolean
        Public Property DateEntryRequired As Boolean
        Public Property DateRangeFrom As Object
        Public Property DateRangeTo As Object
    End Class

    Public Class ClassLogicButtonWrapper
        Inherits LogicClassControlBase
        Public Event Click(ByVal Sender As Object, ByVal e As LogicClickEventArgs)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
        End Sub
        ''' <summary>Runs the button's Click handlers, as a click on the bound control does.</summary>
        Public Sub RaiseClick(ByVal e As LogicClickEventArgs)
            ' Raised regardless of Enabled or Visible.
            RaiseEvent Click(Me, e)
        End Sub
    End Class

    Public Class ClassLogicCheckBoxWrapper
        Inherits LogicClassControlBase
        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
        End Sub
        ''' <summary>
        ''' Unset, it reads False; it is kept in Values so a change raises PropertyChanged with the
        ''' name Checked.
        ''' </summary>
        Public Property Checked As Boolean
            Get
                Return CBool(GetValue("Checked", False))
            End Get
            Set(value As Boolean)
                SetValue("Checked", value)
            End Set
        End Property
    End Class

    ''' <summary>A list of items that tells its owner when it changes.</summary>
    Public Class LogicItemCollection
        Inherits ObjectModel.Collection(Of Object)
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the wrappers' constructors, can handle
        ''' it.
        ''' </summary>
        Friend Event Changed()
        ''' <summary>
        ''' Each value goes through Add and so raises Changed once; adding three values raises it
        ''' three times.
        ''' </summary>
        Public Sub AddRange(ByVal Values As Object())
            For Each Value In Values
                Add(Value)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As Object)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed()
        End Sub
        ''' <summary>
        ''' Raises Changed even when the list was already empty.
        ''' </summary>
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As Object)
            MyBase.SetItem(index, item)
            RaiseEvent Changed()
        End Sub
    End Class

    ''' <summary>A pick list. Text and SelectedText are the selected item's text; setting either selects the item with that text.</summary>
    Public Class ClassLogicComboBoxWrapper
        Inherits LogicClassControlBase
        Public Event SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Public Event KeyDown(ByVal Sender As Object, ByVal e As LogicKeyEventArgs)
        ''' <summary>
        ''' Assigned once in the constructor; the list itself is changed through its own methods.
        ''' </summary>
        Public ReadOnly Property Items As LogicItemCollection

        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
            Items = New LogicItemCollection
            ' Forwards every list change as PropertyChanged with the name Items, which is not
            ' stored in Values.
            AddHandler Items.Changed, Sub() OnPropertyChanged("Items")
        End Sub

        Public Property DropDownStyle As LogicComboBoxStyle

        ''' <summary>
        ''' Ranges from -1, no selection, to Items.Count - 1; with three items, 3 or -2 throws
        ''' ArgumentOutOfRangeException and -1 clears the selection.
        ''' </summary>
        Public Property SelectedIndex As Integer
            Get
                Return CInt(GetValue("SelectedIndex", -1))
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Items.Count Then Throw New ArgumentOutOfRangeException(NameOf(SelectedIndex))
                ' SetValue would skip an equal value, but SelectedIndexChanged would still be
                ' raised; this check raises neither when nothing changes.
                If value = SelectedIndex Then Exit Property
                SetValue("SelectedIndex", value)
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                ' With a selection, the selected item converted by CStr; otherwise the free text
                ' kept in the base Text.
                Return If(SelectedIndex >= 0, CStr(Items(SelectedIndex)), MyBase.Text)
            End Get
            Set(value As String)
                ' IndexOf compares items with Object.Equals, so a string matches an equal string
                ' item exactly, case included. With items A and B, Text = B selects index 1; Text
                ' = C clears the selection and, unless the style is DropDownList, stores C as free
                ' text, so the getter returns C; under DropDownList the older free text stays.
                Dim Index As Integer = Items.IndexOf(value)
                If Index >= 0 OrElse DropDownStyle = LogicComboBoxStyle.DropDownList Then
                    SelectedIndex = Index
                Else
                    SelectedIndex = -1
                    MyBase.Text = value
                End If
            End Set
        End Property

        Public Property SelectedText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        ''' <summary>A key pressed in the bound control.</summary>
        Public Sub RaiseKeyDown(ByVal e As LogicKeyEventArgs)
            RaiseEvent KeyDown(Me, e)
        End Sub
    End Class

    ''' <summary>A list with a check box per item; List sets the items at once.</summary>
    Public Class ClassLogicCheckedListBoxWrapper
        Inherits LogicClassControlBase
        ''' <summary>
        ''' One check flag per item, matched by position with Items.
        ''' </summary>
        Private ReadOnly Checks As New List(Of Boolean)
        Public ReadOnly Property Items As LogicItemCollection

        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
            Items = New LogicItemCollection
            AddHandler Items.Changed, Sub()
                                          ' Runs after each list change: flags are added as False
                                          ' at the end until the counts match, or cut from the
                                          ' end; two items and an AddRange of three more grow the
                                          ' flags to five, one per Changed.
                                          While Checks.Count < Items.Count : Checks.Add(False) : End While
                                          If Checks.Count > Items.Count Then Checks.RemoveRange(Items.Count, Checks.Count - Items.Count)
                                          OnPropertyChanged("Items")
                                      End Sub
        End Sub

        Public Property List As String()
            Get
                ' Each item through CStr, in list order.
                Return Items.Select(Function(i) CStr(i)).ToArray
            End Get
            Set(value As String())
                ' Clear first empties Items and the check flags, so every new item starts
                ' unchecked; Nothing leaves the list empty.
                Items.Clear()
                If value IsNot Nothing Then Items.AddRange(value)
            End Set
        End Property

        ''' <summary>
        ''' ListIndex and ListItemData are plain stored values, not tied to Items or the checks.
        ''' </summary>
        Public Property ListIndex As Integer
        Public Property ListItemData As String()

        Public Function GetItemChecked(ByVal Index As Integer) As Boolean
            ' An index outside 0 to Items.Count - 1 makes the List indexer throw
            ' ArgumentOutOfRangeException.
            Return Checks(Index)
        End Function

        Public Sub SetItemChecked(ByVal Index As Integer, ByVal Value As Boolean)
            ' Raises PropertyChanged with the name Checked only when the flag actually changes;
            ' the name does not say which item.
            If Checks(Index) = Value Then Exit Sub
            Checks(Index) = Value
            OnPropertyChanged("Checked")
        End Sub
    End Class

    ''' <summary>A list of items (a list view's rows).</summary>
    Public Class ClassLogicListViewWrapper
        Inherits LogicClassControlBase
        ''' <summary>
        ''' Changes to the rows reach the owner as PropertyChanged with the name Items.
        ''' </summary>
        Public ReadOnly Property Items As LogicItemCollection
        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
            Items = New LogicItemCollection
            AddHandler Items.Changed, Sub() OnPropertyChanged("Items")
        End Sub
    End Class

    ''' <summary>
    ''' Carries only the base state; its Visible is what the report form toggles around a run.
    ''' </summary>
    Public Class ClassLogicProgressBarWrapper
        Inherits LogicClassControlBase
        Public Sub New(ByVal Owner As LogicFormWrapper)
            MyBase.New(Owner)
        End Sub
    End Class

End Namespace
