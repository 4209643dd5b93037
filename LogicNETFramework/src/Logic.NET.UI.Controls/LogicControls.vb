Imports System.ComponentModel
Imports System.Windows.Forms
Imports Logic.NET.UI.WinControls
Imports Logic.NET.Win.Base

Namespace Logic.NET.UI.Controls

    ''' <summary>
    ''' A ListView whose Visible, Enabled and Items follow its wrapper through UIBinding.Bind.
    ''' AllowSorting and PropUseLanguage are only stored; nothing here reads them.
    ''' </summary>
    Public Class ucLogicListView
        Inherits ListView
        ''' <summary>
        ''' Adds itself to the designer's components container, which then disposes it with the
        ''' form. A Nothing container throws.
        ''' </summary>
        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub
        Public Property AllowSorting As Boolean
        Public Property PropUseLanguage As Boolean
        ''' <summary>
        ''' Each assignment calls Bind again, adding another set of handlers, so assign it once.
        ''' Assigning Nothing does nothing.
        ''' </summary>
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                Bind(Me, value)
            End Set
        End Property
    End Class

    Public Class ucLogicCombo
        Inherits ComboBox
        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub
        ''' <summary>
        ''' Maps straight to SelectedIndex. -1 clears the selection, and an index outside the items
        ''' throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Property ListIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                SelectedIndex = value
            End Set
        End Property
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                ' Bind keeps the items and SelectedIndex in step both ways. For a combo wrapper,
                ' the control's text is never copied into the wrapper.
                Bind(Me, value)
            End Set
        End Property
    End Class

    ''' <summary>A date entry box; the date is typed as text (dd-MM-yyyy in the program's culture).</summary>
    Public Class ucLogicDateTextBox
        Inherits TextBox
        Public Enum DateFormatEnum
            DDMMYY420
        End Enum
        Public Enum ReturnMMYYDateAsEnum
            ReturnMMYYDateAsYYYYMM6
        End Enum
        ''' <summary>
        ''' This and the settings below are only stored. Nothing in this class reads them, and the
        ''' box accepts any text.
        ''' </summary>
        Public Property DateCaption As String
        Public Property DateEntryRequired As Boolean
        Public Property DateFormat As DateFormatEnum
        Public Property DateRangeFrom As Object
        Public Property DateRangeTo As Object
        Public Property OverWrite As Boolean
        Public Property PromptInvalidDate As Boolean
        Public Property ReturnMMYYDateAs As ReturnMMYYDateAsEnum
        Public Property ShowDateCaption As Boolean
        Public Property ShowDropDownCalendar As Boolean
        Public Property SizePercentDateCaption As Integer
        Public Property SizePercentDateTextBox As Integer
        Public Property TabStopDropDownCalendar As Boolean
        Public Property TrapEnterKey As Boolean
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                ' Bound as a text box: every change of Text is written to the wrapper's Text.
                Bind(Me, value)
            End Set
        End Property
    End Class

    ''' <summary>A number entry box; GetFormattedText is its text.</summary>
    Public Class ucLogicNumericTextBox
        Inherits TextBox
        Public Enum NumFormat
            NumberWithNegative
        End Enum
        ''' <summary>
        ''' Like the date box's settings, these are only stored; no formatting, decimal limit or
        ''' calculator is applied here.
        ''' </summary>
        Public Property ActAsTextBox As Boolean
        Public Property AllowDecimal As Boolean
        Public Property DecimalLength As Short
        Public Property DoNotShowCalculator As Boolean
        Public Property FormatNumber As NumFormat
        Public Property OverWrite As Boolean
        Public Property ShowFormatted As Boolean
        Public Property TrapEnterKey As Boolean
        ''' <summary>
        ''' Reads and writes Text unchanged, whatever ShowFormatted or DecimalLength hold.
        ''' </summary>
        Public Property GetFormattedText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                ' Edits reach the wrapper's Text on every change.
                Bind(Me, value)
            End Set
        End Property
    End Class

End Namespace
