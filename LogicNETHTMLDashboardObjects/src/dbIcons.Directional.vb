' Exposes directional icons as named, ready-made dbIconInfo values so dashboard code can pick an
' icon by property instead of typing its class string. Each entry is a Shared auto-property whose
' initializer builds one dbIconInfo from a Font Awesome class string: the base "fa" class followed
' by the specific icon class. The initializers run once, when the nested class is first used, and
' every later read returns that same instance. Because each property also has a setter, assigning
' a new value replaces the entry for all code in the process, not just for the caller.
Partial Public Class dbIcons

    ''' <summary>
    ''' Nesting groups these icons under dbIcons.Directional, so callers write
    ''' dbIcons.Directional.arrow_up.
    ''' </summary>
    Public Class Directional

        ''' <summary>
        ''' Most property names are the icon class with hyphens turned into underscores, so the
        ''' class string can be found from the name. The exceptions are noted where they occur
        ''' below.
        ''' </summary>
        Public Shared Property angle_double_down As dbIconInfo = New dbIconInfo("fa fa-angle-double-down")
        Public Shared Property angle_double_left As dbIconInfo = New dbIconInfo("fa fa-angle-double-left")
        Public Shared Property angle_double_right As dbIconInfo = New dbIconInfo("fa fa-angle-double-right")
        Public Shared Property angle_double_up As dbIconInfo = New dbIconInfo("fa fa-angle-double-up")
        Public Shared Property angle_down As dbIconInfo = New dbIconInfo("fa fa-angle-down")
        Public Shared Property angle_left As dbIconInfo = New dbIconInfo("fa fa-angle-left")
        Public Shared Property angle_right As dbIconInfo = New dbIconInfo("fa fa-angle-right")
        Public Shared Property angle_up As dbIconInfo = New dbIconInfo("fa fa-angle-up")
        ''' <summary>
        ''' The arrow_circle entries are listed alphabetically by class string, which places the
        ''' four "o" classes between left and right.
        ''' </summary>
        Public Shared Property arrow_circle_down As dbIconInfo = New dbIconInfo("fa fa-arrow-circle-down")
        Public Shared Property arrow_circle_left As dbIconInfo = New dbIconInfo("fa fa-arrow-circle-left")
        ''' <summary>
        ''' The four arrow_circle_2 properties map to the arrow-circle-o classes, so here the name
        ''' does not match the class string. Search by the string, not the name, when looking for
        ''' one of these.
        ''' </summary>
        Public Shared Property arrow_circle_2_down As dbIconInfo = New dbIconInfo("fa fa-arrow-circle-o-down")
        Public Shared Property arrow_circle_2_left As dbIconInfo = New dbIconInfo("fa fa-arrow-circle-o-left")
        Public Shared Property arrow_circle_2_right As dbIconInfo = New dbIconInfo("fa fa-arrow-circle-o-right")
        Public Shared Property arrow_circle_2_up As dbIconInfo = New dbIconInfo("fa fa-arrow-circle-o-up")
        Public Shared Property arrow_circle_right As dbIconInfo = New dbIconInfo("fa fa-arrow-circle-right")
        Public Shared Property arrow_circle_up As dbIconInfo = New dbIconInfo("fa fa-arrow-circle-up")
        Public Shared Property arrow_down As dbIconInfo = New dbIconInfo("fa fa-arrow-down")
        Public Shared Property arrow_left As dbIconInfo = New dbIconInfo("fa fa-arrow-left")
        Public Shared Property arrow_right As dbIconInfo = New dbIconInfo("fa fa-arrow-right")
        Public Shared Property arrow_up As dbIconInfo = New dbIconInfo("fa fa-arrow-up")
        ''' <summary>
        ''' Four arrows entries: the plain class, the alt class, and the h and v classes, all in
        ''' underscore form.
        ''' </summary>
        Public Shared Property arrows As dbIconInfo = New dbIconInfo("fa fa-arrows")
        Public Shared Property arrows_alt As dbIconInfo = New dbIconInfo("fa fa-arrows-alt")
        Public Shared Property arrows_h As dbIconInfo = New dbIconInfo("fa fa-arrows-h")
        Public Shared Property arrows_v As dbIconInfo = New dbIconInfo("fa fa-arrows-v")
        ''' <summary>
        ''' The plain caret set has down, left, right and up, with caret_up placed after the square
        ''' variants in class-string order.
        ''' </summary>
        Public Shared Property caret_down As dbIconInfo = New dbIconInfo("fa fa-caret-down")
        Public Shared Property caret_left As dbIconInfo = New dbIconInfo("fa fa-caret-left")
        Public Shared Property caret_right As dbIconInfo = New dbIconInfo("fa fa-caret-right")
        ''' <summary>
        ''' These names keep the "o" segment of the class string, unlike arrow_circle_2 and the hand
        ''' entries.
        ''' </summary>
        Public Shared Property caret_square_o_down As dbIconInfo = New dbIconInfo("fa fa-caret-square-o-down")
        Public Shared Property caret_square_o_left As dbIconInfo = New dbIconInfo("fa fa-caret-square-o-left")
        Public Shared Property caret_square_o_right As dbIconInfo = New dbIconInfo("fa fa-caret-square-o-right")
        Public Shared Property caret_square_o_up As dbIconInfo = New dbIconInfo("fa fa-caret-square-o-up")
        Public Shared Property caret_up As dbIconInfo = New dbIconInfo("fa fa-caret-up")
        ''' <summary>
        ''' Chevrons come in a circled form and a plain form, with four directions each.
        ''' </summary>
        Public Shared Property chevron_circle_down As dbIconInfo = New dbIconInfo("fa fa-chevron-circle-down")
        Public Shared Property chevron_circle_left As dbIconInfo = New dbIconInfo("fa fa-chevron-circle-left")
        Public Shared Property chevron_circle_right As dbIconInfo = New dbIconInfo("fa fa-chevron-circle-right")
        Public Shared Property chevron_circle_up As dbIconInfo = New dbIconInfo("fa fa-chevron-circle-up")
        Public Shared Property chevron_down As dbIconInfo = New dbIconInfo("fa fa-chevron-down")
        Public Shared Property chevron_left As dbIconInfo = New dbIconInfo("fa fa-chevron-left")
        Public Shared Property chevron_right As dbIconInfo = New dbIconInfo("fa fa-chevron-right")
        Public Shared Property chevron_up As dbIconInfo = New dbIconInfo("fa fa-chevron-up")
        ''' <summary>
        ''' exchange has no direction in its name and is the only single-word entry after arrows.
        ''' </summary>
        Public Shared Property exchange As dbIconInfo = New dbIconInfo("fa fa-exchange")
        ''' <summary>
        ''' The hand properties drop the "o" that their class strings contain, so hand_down maps to
        ''' fa-hand-o-down.
        ''' </summary>
        Public Shared Property hand_down As dbIconInfo = New dbIconInfo("fa fa-hand-o-down")
        Public Shared Property hand_left As dbIconInfo = New dbIconInfo("fa fa-hand-o-left")
        Public Shared Property hand_right As dbIconInfo = New dbIconInfo("fa fa-hand-o-right")
        Public Shared Property hand_up As dbIconInfo = New dbIconInfo("fa fa-hand-o-up")
        ''' <summary>
        ''' long_arrow entries follow the underscore rule directly.
        ''' </summary>
        Public Shared Property long_arrow_down As dbIconInfo = New dbIconInfo("fa fa-long-arrow-down")
        Public Shared Property long_arrow_left As dbIconInfo = New dbIconInfo("fa fa-long-arrow-left")
        Public Shared Property long_arrow_right As dbIconInfo = New dbIconInfo("fa fa-long-arrow-right")
        Public Shared Property long_arrow_up As dbIconInfo = New dbIconInfo("fa fa-long-arrow-up")
        ''' <summary>
        ''' The toggle properties close the list, one per direction, each a direct
        ''' hyphen-to-underscore match.
        ''' </summary>
        Public Shared Property toggle_down As dbIconInfo = New dbIconInfo("fa fa-toggle-down")
        Public Shared Property toggle_left As dbIconInfo = New dbIconInfo("fa fa-toggle-left")
        Public Shared Property toggle_right As dbIconInfo = New dbIconInfo("fa fa-toggle-right")
        Public Shared Property toggle_up As dbIconInfo = New dbIconInfo("fa fa-toggle-up")

    End Class


End Class
