' Gives dashboard code named icon values: each Shared property holds a dbIconInfo built from a
' Font Awesome CSS class string in the form "fa fa-<name>". The nested classes Common, HandIcons
' and Transportation only group these values, and callers read them as, for example,
' dbIcons.Transportation.bus. Each property is initialised once for its nested class, on first
' use. The properties are settable, so assigning a new dbIconInfo to one changes what every later
' reader of that property gets. Being Partial, dbIcons and its nested classes can take more icons
' from other declarations without changing this one.
Partial Public Class dbIcons

    Partial Public Class Common
        ''' <summary>
        ''' Common mixes hand, file, money, chart, bell and user icons. Its hand and thumbs entries
        ''' repeat class strings from HandIcons, but each New builds a separate dbIconInfo, so
        ''' replacing Common.grab leaves HandIcons.grab as it was.
        ''' </summary>
        Public Shared Property grab As New dbIconInfo("fa fa-hand-grab-o")
        Public Shared Property Hand_down As New dbIconInfo("fa fa-hand-o-down")
        Public Shared Property Hand_left As New dbIconInfo("fa fa-hand-o-left")
        Public Shared Property Hand_right As New dbIconInfo("fa fa-hand-o-right")
        Public Shared Property Hand_up As New dbIconInfo("fa fa-hand-o-up")
        Public Shared Property thumbs_down As New dbIconInfo("fa fa-thumbs-down")
        Public Shared Property thumbs_up As New dbIconInfo("fa fa-thumbs-up")

        ''' <summary>
        ''' The property name drops the class's "-o" suffix here: excel maps to "fa
        ''' fa-file-excel-o", while text maps to "fa fa-file-text" with no suffix. Check the class
        ''' string, not the property name, when picking an outline or solid icon.
        ''' </summary>
        Public Shared Property excel As New dbIconInfo("fa fa-file-excel-o")
        Public Shared Property image As New dbIconInfo("fa fa-file-image-o")
        Public Shared Property pdf As New dbIconInfo("fa fa-file-pdf-o")
        Public Shared Property powerpoint As New dbIconInfo("fa fa-file-powerpoint-o")
        Public Shared Property text As New dbIconInfo("fa fa-file-text")
        Public Shared Property word As New dbIconInfo("fa fa-file-word-o")
        Public Shared Property zip As New dbIconInfo("fa fa-file-zip-o")
        Public Shared Property refresh As New dbIconInfo("fa fa-refresh")
        Public Shared Property dollar As New dbIconInfo("fa fa-dollar")
        Public Shared Property rupee As New dbIconInfo("fa fa-rupee")
        Public Shared Property credit_card As New dbIconInfo("fa fa-credit-card")

        Public Shared Property area As New dbIconInfo("fa fa-area-chart")
        Public Shared Property bar As New dbIconInfo("fa fa-bar-chart")
        ''' <summary>
        ''' bar_2 differs from bar only by the "-o" suffix on its class, "fa fa-bar-chart-o".
        ''' </summary>
        Public Shared Property bar_2 As New dbIconInfo("fa fa-bar-chart-o")
        Public Shared Property line As New dbIconInfo("fa fa-line-chart")
        Public Shared Property pie As New dbIconInfo("fa fa-pie-chart")

        Public Shared Property bell As New dbIconInfo("fa fa-bell")

        Public Shared Property user As New dbIconInfo("fa fa-user")
        Public Shared Property user_circle As New dbIconInfo("fa fa-user-circle")
        ''' <summary>
        ''' Names ending in _o match classes ending in "-o", so user_circle_o gives "fa
        ''' fa-user-circle-o" and user_o gives "fa fa-user-o".
        ''' </summary>
        Public Shared Property user_circle_o As New dbIconInfo("fa fa-user-circle-o")
        Public Shared Property user_o As New dbIconInfo("fa fa-user-o")
        Public Shared Property user_plus As New dbIconInfo("fa fa-user-plus")
        Public Shared Property user_secret As New dbIconInfo("fa fa-user-secret")
        Public Shared Property user_times As New dbIconInfo("fa fa-user-times")
        Public Shared Property users As New dbIconInfo("fa fa-users")
    End Class

    Partial Public Class HandIcons

        ''' <summary>
        ''' HandIcons uses shorter names for classes that Common also lists, so Common.Hand_down and
        ''' HandIcons.down both hold "fa fa-hand-o-down".
        ''' </summary>
        Public Shared Property grab As New dbIconInfo("fa fa-hand-grab-o")
        Public Shared Property lizard As New dbIconInfo("fa fa-hand-lizard-o")
        Public Shared Property down As New dbIconInfo("fa fa-hand-o-down")
        Public Shared Property left As New dbIconInfo("fa fa-hand-o-left")
        Public Shared Property right As New dbIconInfo("fa fa-hand-o-right")
        Public Shared Property up As New dbIconInfo("fa fa-hand-o-up")
        Public Shared Property paper As New dbIconInfo("fa fa-hand-paper-o")
        Public Shared Property peace As New dbIconInfo("fa fa-hand-peace-o")
        Public Shared Property pointer As New dbIconInfo("fa fa-hand-pointer-o")
        Public Shared Property rock As New dbIconInfo("fa fa-hand-rock-o")
        Public Shared Property scissors As New dbIconInfo("fa fa-hand-scissors-o")
        Public Shared Property spock As New dbIconInfo("fa fa-hand-spock-o")
        ''' <summary>
        ''' Stop is a Visual Basic keyword, so the brackets are needed for it to be used as a
        ''' property name. Callers write HandIcons.stop or HandIcons.[stop].
        ''' </summary>
        Public Shared Property [stop] As New dbIconInfo("fa fa-hand-stop-o")
        Public Shared Property thumbs_down As New dbIconInfo("fa fa-thumbs-down")
        Public Shared Property thumbs_up As New dbIconInfo("fa fa-thumbs-up")

    End Class


    Partial Public Class Transportation
        ''' <summary>
        ''' automobile and car, like cab and taxi, are separate properties with different class
        ''' strings. Which icon each one shows depends on the loaded stylesheet.
        ''' </summary>
        Public Shared Property ambulance As New dbIconInfo("fa fa-ambulance")
        Public Shared Property automobile As New dbIconInfo("fa fa-automobile")
        Public Shared Property bicycle As New dbIconInfo("fa fa-bicycle")
        Public Shared Property bus As New dbIconInfo("fa fa-bus")
        Public Shared Property cab As New dbIconInfo("fa fa-cab")
        Public Shared Property car As New dbIconInfo("fa fa-car")
        Public Shared Property fighter_jet As New dbIconInfo("fa fa-fighter-jet")
        Public Shared Property motorcycle As New dbIconInfo("fa fa-motorcycle")
        Public Shared Property plane As New dbIconInfo("fa fa-plane")
        Public Shared Property rocket As New dbIconInfo("fa fa-rocket")
        Public Shared Property ship As New dbIconInfo("fa fa-ship")
        Public Shared Property space_shuttle As New dbIconInfo("fa fa-space-shuttle")
        Public Shared Property subway As New dbIconInfo("fa fa-subway")
        Public Shared Property taxi As New dbIconInfo("fa fa-taxi")
        Public Shared Property train As New dbIconInfo("fa fa-train")
        Public Shared Property truck As New dbIconInfo("fa fa-truck")

    End Class

End Class
