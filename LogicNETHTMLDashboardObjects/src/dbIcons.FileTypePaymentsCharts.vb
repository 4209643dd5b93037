Partial Public Class dbIcons

    Partial Public Class Transportation
        ''' <summary>
        ''' Transportation
        ''' </summary>
        Public Shared Property wheelchair As dbIconInfo
    End Class
    ''' <summary>
    ''' The FileType
    ''' </summary>
    Public Class FileType
        ''' <summary>
        ''' A generic file.
        ''' </summary>
        Public Shared Property file As New dbIconInfo("fa fa-file")
        ''' <summary>
        ''' A ZIP archive.
        ''' </summary>
        Public Shared Property archive As New dbIconInfo("fa fa-file-archive-o")
        ''' <summary>
        ''' An MP3 audio file.
        ''' </summary>
        Public Shared Property audio As New dbIconInfo("fa fa-file-audio-o")
        ''' <summary>
        ''' A file formatted with HTML code.
        ''' </summary>
        Public Shared Property code As New dbIconInfo("fa fa-file-code-o")
        ''' <summary>
        ''' A Microsoft Excel document.
        ''' </summary>
        Public Shared Property excel As New dbIconInfo("fa fa-file-excel-o")
        ''' <summary>
        ''' An image file.
        ''' </summary>
        Public Shared Property image As New dbIconInfo("fa fa-file-image-o")
        ''' <summary>
        ''' A movie file.
        ''' </summary>
        Public Shared Property movie As New dbIconInfo("fa fa-file-movie-o")
        ''' <summary>
        ''' A PDF document.
        ''' </summary>
        Public Shared Property pdf As New dbIconInfo("fa fa-file-pdf-o")
        ''' <summary>
        ''' A photograph or an image.
        ''' </summary>
        Public Shared Property photo As New dbIconInfo("fa fa-file-photo-o")
        ''' <summary>
        ''' A picture or an image.
        ''' </summary>
        Public Shared Property picture As New dbIconInfo("fa fa-file-picture-o")
        ''' <summary>
        ''' A Microsoft PowerPoint document.
        ''' </summary>
        Public Shared Property powerpoint As New dbIconInfo("fa fa-file-powerpoint-o")
        ''' <summary>
        ''' An MP3 audio file.
        ''' </summary>
        Public Shared Property sound As New dbIconInfo("fa fa-file-sound-o")
        ''' <summary>
        ''' A plain text document.
        ''' </summary>
        Public Shared Property text As New dbIconInfo("fa fa-file-text")
        ''' <summary>
        ''' A movie file.
        ''' </summary>
        Public Shared Property video As New dbIconInfo("fa fa-file-video-o")
        ''' <summary>
        ''' A Microsoft Word document.
        ''' </summary>
        Public Shared Property word As New dbIconInfo("fa fa-file-word-o")
        ''' <summary>
        ''' A ZIP archive.
        ''' </summary>
        Public Shared Property zip As New dbIconInfo("fa fa-file-zip-o")
    End Class
    ''' <summary>
    ''' The Spinner
    ''' </summary>
    Public Class Spinner
        ''' <summary>
        ''' Use with any icon to add the class fa-spin to enable animation. Can be used to represent progress or loading.
        ''' </summary>
        Public Shared Property spin As New dbIconInfo("fa fa-spin")
        ''' <summary>
        ''' An open circle. Works well as a spinner when paired with "fa-spin".
        ''' </summary>
        Public Shared Property circle As New dbIconInfo("fa fa-circle-o-notch")
        ''' <summary>
        ''' Alias for "fa-gear". Gear or cog icon.
        ''' </summary>
        Public Shared Property cog As New dbIconInfo("fa fa-cog")
        ''' <summary>
        ''' Gear or cog icon.
        ''' </summary>
        Public Shared Property gear As New dbIconInfo("fa fa-gear")
        ''' <summary>
        ''' A circular arrow to indicate a reload or refresh action.
        ''' </summary>
        Public Shared Property refresh As New dbIconInfo("fa fa-refresh")
        ''' <summary>
        ''' Works well as a spinner when paired with "fa-spin".
        ''' </summary>
        Public Shared Property spinner As New dbIconInfo("fa fa-spinner")
    End Class
    ''' <summary>
    ''' The FormControl
    ''' </summary>
    Public Class FormControl
        ''' <summary>
        ''' A checked checkbox.
        ''' </summary>
        Public Shared Property Check_square As New dbIconInfo("fa fa-check-square")
        ''' <summary>
        ''' Use in place of "fa-check-circle" for a "filled in" style icon.
        ''' </summary>
        Public Shared Property Check_circle As New dbIconInfo("fa fa-circle")
        ''' <summary>
        ''' Use in place of "fa-circle-thin" for a "regular" style icon.
        ''' </summary>
        Public Shared Property circle_2 As New dbIconInfo("fa fa-circle-o")
        ''' <summary>
        ''' Use in place of "fa-dot-circle-o" for a "5.0" style icon.
        ''' </summary>
        Public Shared Property dotted_circle As New dbIconInfo("fa fa-dot-circle-o")
        ''' <summary>
        ''' A "filled in" version of "fa-minus-square-o".
        ''' </summary>
        Public Shared Property minus_square As New dbIconInfo("fa fa-minus-square")
        ''' <summary>
        '''  Use in place of "fa-minus-square-o" for a "5.0" style icon.
        ''' </summary>
        Public Shared Property minus_square_2 As New dbIconInfo("fa fa-minus-square-o")
        ''' <summary>
        ''' A "filled in" version of "fa-plus-square-o".
        ''' </summary>
        Public Shared Property plus_square As New dbIconInfo("fa fa-plus-square")
        ''' <summary>
        ''' Use in place of "fa-plus-square" for a "5.0" style icon.
        ''' </summary>
        Public Shared Property plus_square_2 As New dbIconInfo("fa fa-plus-square-o")
        ''' <summary>
        ''' A "filled in" version of "fa-square-o".
        ''' </summary>
        Public Shared Property square As New dbIconInfo("fa fa-square")
        ''' <summary>
        '''  Use in place of "fa-square" for a "5.0" style icon.
        ''' </summary>
        Public Shared Property square_2 As New dbIconInfo("fa fa-square-o")
    End Class
    ''' <summary>
    ''' The Payments
    ''' </summary>
    Public Class Payments
        ''' <summary>
        ''' American Express Credit Card.
        ''' </summary>
        Public Shared Property amex As New dbIconInfo("fa fa-cc-amex")
        ''' <summary>
        ''' Diner's Club Credit Card.
        ''' </summary>
        Public Shared Property diners_club As New dbIconInfo("fa fa-cc-diners-club")
        ''' <summary>
        ''' Discover Credit Card.
        ''' </summary>
        Public Shared Property discover As New dbIconInfo("fa fa-cc-discover")
        ''' <summary>
        ''' Japan Credit Bureau Credit Card.
        ''' </summary>
        Public Shared Property jcb As New dbIconInfo("fa fa-cc-jcb")
        ''' <summary>
        ''' MasterCard Credit Card.
        ''' </summary>
        Public Shared Property mastercard As New dbIconInfo("fa fa-cc-mastercard")
        ''' <summary>
        ''' PayPal Credit Card.
        ''' </summary>
        Public Shared Property cc_paypal As New dbIconInfo("fa fa-cc-paypal")
        ''' <summary>
        ''' Stripe Credit Card.
        ''' </summary>
        Public Shared Property stripe As New dbIconInfo("fa fa-cc-stripe")
        ''' <summary>
        ''' Visa Credit Card.
        ''' </summary>
        Public Shared Property visa As New dbIconInfo("fa fa-cc-visa")
        ''' <summary>
        ''' Generic used for any Credit Card.
        ''' </summary>
        Public Shared Property credit_card As New dbIconInfo("fa fa-credit-card")
        ''' <summary>
        ''' Generic used for any Credit Card.
        ''' </summary>
        Public Shared Property credit_card_2 As New dbIconInfo("fa fa-credit-card-alt")
        ''' <summary>
        ''' Google Wallet payment option.
        ''' </summary>
        Public Shared Property google_wallet As New dbIconInfo("fa fa-google-wallet")
        ''' <summary>
        ''' PayPal payment option.
        ''' </summary>
        Public Shared Property paypal As New dbIconInfo("fa fa-paypal")
    End Class
    ''' <summary>
    ''' The Charts
    ''' </summary>
    Public Class Charts
        ''' <summary>
        ''' Shows an area graph.
        ''' </summary>
        Public Shared Property area As New dbIconInfo("fa fa-area-chart")
        ''' <summary>
        ''' Shows a bar graph.
        ''' </summary>
        Public Shared Property bar As New dbIconInfo("fa fa-bar-chart")
        ''' <summary>
        ''' Alias to "fa-bar-chart" to match Font Awesome 3.2.1 Icons.
        ''' </summary>
        Public Shared Property bar_2 As New dbIconInfo("fa fa-bar-chart-o")
        ''' <summary>
        ''' Shows a line graph.
        ''' </summary>
        Public Shared Property line As New dbIconInfo("fa fa-line-chart")
        ''' <summary>
        ''' Shows a pie graph.
        ''' </summary>
        Public Shared Property pie As New dbIconInfo("fa fa-pie-chart")
    End Class
    ''' <summary>
    ''' The Currency
    ''' </summary>
    Partial Public Class Currency
        ''' <summary>
        ''' Alias to fa-btc.
        ''' </summary>
        Public Shared Property bitcoin As New dbIconInfo("fa fa-bitcoin")

        ''' <summary>
        ''' Runs once, before the first access to any shared member of Currency, and sets the
        ''' starting value of each currency property. Because an explicit shared constructor exists,
        ''' the type is not marked beforefieldinit, so this runs on first use rather than at an
        ''' earlier point the runtime chooses. If any step here throws, the runtime raises
        ''' TypeInitializationException, and every later access to Currency in the same AppDomain
        ''' fails with that same exception.
        ''' </summary>
        Shared Sub New()
            ' The bitcoin property initializer is emitted ahead of this body, so bitcoin and btc
            ' are both set before any member can be read. They are two separate dbIconInfo
            ' objects, so a change made through one never shows through the other.
            btc = New dbIconInfo("fa fa-btc")
            ' Every value keeps the leading "fa" because Font Awesome needs both the base "fa"
            ' class and the icon class on the element. A value with only the icon class, such as
            ' "fa-cny", would show no glyph.
            cny = New dbIconInfo("fa fa-cny")
            dollar = New dbIconInfo("fa fa-dollar")
            eur = New dbIconInfo("fa fa-eur")
            ' Alias pairs like eur and euro, cny and rmb, rub, ruble and rouble, shekel and
            ' sheqel, inr and rupee, jpy and yen, krw and won, and usd and dollar each get their
            ' own New instance. Reference comparisons between the members of a pair are always
            ' false, and changing one leaves the others untouched.
            euro = New dbIconInfo("fa fa-euro")
            gbp = New dbIconInfo("fa fa-gbp")
            gg = New dbIconInfo("fa fa-gg")
            ils = New dbIconInfo("fa fa-ils")
            inr = New dbIconInfo("fa fa-inr")
            jpy = New dbIconInfo("fa fa-jpy")
            krw = New dbIconInfo("fa fa-krw")
            ' The statements are independent of each other, so their order can change freely. The
            ' properties stay writable, so other code can still replace any value set here after
            ' this constructor has run.
            money = New dbIconInfo("fa fa-money")
            rmb = New dbIconInfo("fa fa-rmb")
            rouble = New dbIconInfo("fa fa-rouble")
            rub = New dbIconInfo("fa fa-rub")
            ruble = New dbIconInfo("fa fa-ruble")
            rupee = New dbIconInfo("fa fa-rupee")
            shekel = New dbIconInfo("fa fa-shekel")
            sheqel = New dbIconInfo("fa fa-sheqel")
            ' The brackets escape the reserved word Try so it can be used as a member name here.
            ' Callers can write Currency.try without brackets, because a name after a dot is not
            ' read as a keyword.
            [try] = New dbIconInfo("fa fa-try")
            usd = New dbIconInfo("fa fa-usd")
            won = New dbIconInfo("fa fa-won")
            yen = New dbIconInfo("fa fa-yen")
        End Sub
    End Class
End Class
