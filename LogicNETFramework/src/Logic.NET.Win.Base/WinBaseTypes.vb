Namespace Logic.NET.Win.Base

    ''' <summary>
    ''' The values are single bits with the same numbers as System.Drawing.ContentAlignment, so a
    ''' cast between the two keeps the meaning.
    ''' </summary>
    Public Enum LogicContentAlignment
        TopLeft = 1
        TopCenter = 2
        TopRight = 4
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
        BottomLeft = 256
        BottomCenter = 512
        BottomRight = 1024
    End Enum

    ''' <summary>
    ''' Left, Right and Center take 0, 1 and 2, the order of Windows Forms HorizontalAlignment.
    ''' </summary>
    Public Enum LogicHorizontalAlignment
        Left
        Right
        Center
    End Enum

    ''' <summary>
    ''' Under DropDownList the combo box wrapper's Text setter accepts only listed items.
    ''' </summary>
    Public Enum LogicComboBoxStyle
        Simple
        DropDown
        DropDownList
    End Enum

    Public Enum LogicCharacterCasing
        Normal
        Upper
        Lower
    End Enum

    Public Enum LogicControlBorderStyle
        None
        FixedSingle
        Fixed3D
    End Enum

    Public Enum LogicDockStyle
        None
        Top
        Bottom
        Left
        Right
        Fill
    End Enum

    ''' <summary>
    ''' None is 0, the value an unset DialogResult field holds; the rest follow the Windows Forms
    ''' DialogResult numbering.
    ''' </summary>
    Public Enum LogicDialogResult
        None
        OK
        Cancel
        Abort
        Retry
        Ignore
        Yes
        No
    End Enum

    ''' <summary>The button a message box was closed with (the values of MsgBoxResult).</summary>
    Public Enum LogicMsgBoxResult
        Ok = 1
        Cancel = 2
        Abort = 3
        Retry = 4
        Ignore = 5
        Yes = 6
        No = 7
    End Enum

    Public Enum LogicFormWindowState
        Normal
        Minimized
        Maximized
    End Enum

    ''' <summary>Keys by their System.Windows.Forms.Keys values.</summary>
    Public Enum WinKeys
        Enter = 13
        Escape = 27
        Delete = 46
    End Enum

    Public Enum AppMode
        Desktop
        Development
        LogicWebClient
    End Enum

    Public Class WinHelpers
        ''' <summary>
        ''' Desktop until code sets another mode; shared by the whole process.
        ''' </summary>
        Public Shared Property ApplicationMode As AppMode = AppMode.Desktop
    End Class

    Public Class LogicClickEventArgs
        Inherits EventArgs
    End Class

    Public Class LogicFormClosedEventArgs
        Inherits EventArgs
    End Class

    Public Class LogicKeyEventArgs
        Inherits EventArgs
        Public Property KeyCode As WinKeys
        ''' <summary>
        ''' The key the event reports, such as WinKeys.Enter for 13.
        ''' </summary>
        Public Sub New(ByVal KeyCode As WinKeys)
            Me.KeyCode = KeyCode
        End Sub
    End Class

End Namespace
