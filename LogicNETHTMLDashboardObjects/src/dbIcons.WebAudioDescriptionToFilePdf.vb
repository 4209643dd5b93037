Imports Logic.NET.DataSetQueryEngine

Partial Public Class dbIcons

    Partial Public Class Web

        ' audio-description 
        ''' <summary>
        ''' icon name: audio-description
        ''' </summary>
        Public Shared Property audio_description As dbIconInfo

        ' automobile 
        ''' <summary>
        ''' icon name: automobile
        ''' </summary>
        Public Shared Property automobile As dbIconInfo

        ' balance-scale 
        ''' <summary>
        ''' icon name: balance-scale
        ''' </summary>
        Public Shared Property balance_scale As dbIconInfo

        ' ban 
        ''' <summary>
        ''' icon name: ban
        ''' </summary>
        Public Shared Property ban As dbIconInfo

        ' bank 
        ''' <summary>
        ''' icon name: bank
        ''' </summary>
        Public Shared Property bank As dbIconInfo

        ' bar-chart 
        ''' <summary>
        ''' icon name: bar-chart
        ''' </summary>
        Public Shared Property bar_chart As dbIconInfo

        ' bar-chart-o 
        ''' <summary>
        ''' icon name: bar-chart-o
        ''' </summary>
        Public Shared Property bar_chart_o As dbIconInfo

        ' barcode 
        ''' <summary>
        ''' icon name: barcode
        ''' </summary>
        Public Shared Property barcode As dbIconInfo

        ' bars 
        ''' <summary>
        ''' icon name: bars
        ''' </summary>
        Public Shared Property bars As dbIconInfo

        ' bath 
        ''' <summary>
        ''' icon name: bath
        ''' </summary>
        Public Shared Property bath As dbIconInfo

        ' battery 
        ''' <summary>
        ''' icon name: battery
        ''' </summary>
        Public Shared Property battery As dbIconInfo

        ' battery-0 
        ''' <summary>
        ''' icon name: battery-0
        ''' </summary>
        Public Shared Property battery_0 As dbIconInfo

        ' battery-1 
        ''' <summary>
        ''' icon name: battery-1
        ''' </summary>
        Public Shared Property battery_1 As dbIconInfo

        ' battery-2 
        ''' <summary>
        ''' icon name: battery-2
        ''' </summary>
        Public Shared Property battery_2 As dbIconInfo

        ' battery-3 
        ''' <summary>
        ''' icon name: battery-3
        ''' </summary>
        Public Shared Property battery_3 As dbIconInfo

        ' battery-4 
        ''' <summary>
        ''' icon name: battery-4
        ''' </summary>
        Public Shared Property battery_4 As dbIconInfo

        ' battery-empty 
        ''' <summary>
        ''' icon name: battery-empty
        ''' </summary>
        Public Shared Property battery_empty As dbIconInfo

        ' battery-full 
        ''' <summary>
        ''' icon name: battery-full
        ''' </summary>
        Public Shared Property battery_full As dbIconInfo

        ' battery-half 
        ''' <summary>
        ''' icon name: battery-half
        ''' </summary>
        Public Shared Property battery_half As dbIconInfo

        ' battery-quarter 
        ''' <summary>
        ''' icon name: battery-quarter
        ''' </summary>
        Public Shared Property battery_quarter As dbIconInfo

        ' battery-three-quarters 
        ''' <summary>
        ''' icon name: battery-three-quarters
        ''' </summary>
        Public Shared Property battery_three_quarters As dbIconInfo

        ' bed 
        ''' <summary>
        ''' icon name: bed
        ''' </summary>
        Public Shared Property bed As dbIconInfo

        ' beer 
        ''' <summary>
        ''' icon name: beer
        ''' </summary>
        Public Shared Property beer As dbIconInfo

        ' bell 
        ''' <summary>
        ''' icon name: bell
        ''' </summary>
        Public Shared Property bell As dbIconInfo

        ' bell-o 
        ''' <summary>
        ''' icon name: bell-o
        ''' </summary>
        Public Shared Property bell_o As dbIconInfo

        ' bell-slash 
        ''' <summary>
        ''' icon name: bell-slash
        ''' </summary>
        Public Shared Property bell_slash As dbIconInfo

        ' bell-slash-o 
        ''' <summary>
        ''' icon name: bell-slash-o
        ''' </summary>
        Public Shared Property bell_slash_o As dbIconInfo

        ' bicycle 
        ''' <summary>
        ''' icon name: bicycle
        ''' </summary>
        Public Shared Property bicycle As dbIconInfo

        ' binoculars 
        ''' <summary>
        ''' icon name: binoculars
        ''' </summary>
        Public Shared Property binoculars As dbIconInfo

        ' birthday-cake 
        ''' <summary>
        ''' icon name: birthday-cake
        ''' </summary>
        Public Shared Property birthday_cake As dbIconInfo

        ' blind 
        ''' <summary>
        ''' icon name: blind
        ''' </summary>
        Public Shared Property blind As dbIconInfo

        ' bluetooth 
        ''' <summary>
        ''' icon name: bluetooth
        ''' </summary>
        Public Shared Property bluetooth As dbIconInfo

        ' bluetooth-b 
        ''' <summary>
        ''' icon name: bluetooth-b
        ''' </summary>
        Public Shared Property bluetooth_b As dbIconInfo

        ' bolt 
        ''' <summary>
        ''' icon name: bolt
        ''' </summary>
        Public Shared Property bolt As dbIconInfo

        ' bomb 
        ''' <summary>
        ''' icon name: bomb
        ''' </summary>
        Public Shared Property bomb As dbIconInfo

        ' book 
        ''' <summary>
        ''' icon name: book
        ''' </summary>
        Public Shared Property book As dbIconInfo

        ' bookmark 
        ''' <summary>
        ''' icon name: bookmark
        ''' </summary>
        Public Shared Property bookmark As dbIconInfo

        ' bookmark-o 
        ''' <summary>
        ''' icon name: bookmark-o
        ''' </summary>
        Public Shared Property bookmark_o As dbIconInfo

        ' braille 
        ''' <summary>
        ''' icon name: braille
        ''' </summary>
        Public Shared Property braille As dbIconInfo

        ' briefcase 
        ''' <summary>
        ''' icon name: briefcase
        ''' </summary>
        Public Shared Property briefcase As dbIconInfo

        ' bug 
        ''' <summary>
        ''' icon name: bug
        ''' </summary>
        Public Shared Property bug As dbIconInfo

        ' building 
        ''' <summary>
        ''' icon name: building
        ''' </summary>
        Public Shared Property building As dbIconInfo

        ' building-o 
        ''' <summary>
        ''' icon name: building-o
        ''' </summary>
        Public Shared Property building_o As dbIconInfo

        ' bullhorn 
        ''' <summary>
        ''' icon name: bullhorn
        ''' </summary>
        Public Shared Property bullhorn As dbIconInfo

        ' bullseye 
        ''' <summary>
        ''' icon name: bullseye
        ''' </summary>
        Public Shared Property bullseye As dbIconInfo

        ' bus 
        ''' <summary>
        ''' icon name: bus
        ''' </summary>
        Public Shared Property bus As dbIconInfo

        ' cab 
        ''' <summary>
        ''' icon name: cab
        ''' </summary>
        Public Shared Property cab As dbIconInfo

        ' calculator 
        ''' <summary>
        ''' icon name: calculator
        ''' </summary>
        Public Shared Property calculator As dbIconInfo

        ' calendar 
        ''' <summary>
        ''' icon name: calendar
        ''' </summary>
        Public Shared Property calendar As dbIconInfo

        ' calendar-check-o 
        ''' <summary>
        ''' icon name: calendar-check-o
        ''' </summary>
        Public Shared Property calendar_check_o As dbIconInfo

        ' calendar-minus-o 
        ''' <summary>
        ''' icon name: calendar-minus-o
        ''' </summary>
        Public Shared Property calendar_minus_o As dbIconInfo

        ' calendar-o 
        ''' <summary>
        ''' icon name: calendar-o
        ''' </summary>
        Public Shared Property calendar_o As dbIconInfo

        ' calendar-plus-o 
        ''' <summary>
        ''' icon name: calendar-plus-o
        ''' </summary>
        Public Shared Property calendar_plus_o As dbIconInfo

        ' calendar-times-o 
        ''' <summary>
        ''' icon name: calendar-times-o
        ''' </summary>
        Public Shared Property calendar_times_o As dbIconInfo

        ' camera 
        ''' <summary>
        ''' icon name: camera
        ''' </summary>
        Public Shared Property camera As dbIconInfo

        ' camera-retro 
        ''' <summary>
        ''' icon name: camera-retro
        ''' </summary>
        Public Shared Property camera_retro As dbIconInfo

        ' car 
        ''' <summary>
        ''' icon name: car
        ''' </summary>
        Public Shared Property car As dbIconInfo

        ' caret-square-o-down 
        ''' <summary>
        ''' icon name: caret-square-o-down
        ''' </summary>
        Public Shared Property caret_square_o_down As dbIconInfo

        ' caret-square-o-left 
        ''' <summary>
        ''' icon name: caret-square-o-left
        ''' </summary>
        Public Shared Property caret_square_o_left As dbIconInfo

        ' caret-square-o-right 
        ''' <summary>
        ''' icon name: caret-square-o-right
        ''' </summary>
        Public Shared Property caret_square_o_right As dbIconInfo

        ' caret-square-o-up 
        ''' <summary>
        ''' icon name: caret-square-o-up
        ''' </summary>
        Public Shared Property caret_square_o_up As dbIconInfo

        ' cart-arrow-down 
        ''' <summary>
        ''' icon name: cart-arrow-down
        ''' </summary>
        Public Shared Property cart_arrow_down As dbIconInfo

        ' cart-plus 
        ''' <summary>
        ''' icon name: cart-plus
        ''' </summary>
        Public Shared Property cart_plus As dbIconInfo

        ' cc 
        ''' <summary>
        ''' icon name: cc
        ''' </summary>
        Public Shared Property cc As dbIconInfo

        ' certificate 
        ''' <summary>
        ''' icon name: certificate
        ''' </summary>
        Public Shared Property certificate As dbIconInfo

        ' check 
        ''' <summary>
        ''' icon name: check
        ''' </summary>
        Public Shared Property check As dbIconInfo

        ' check-circle 
        ''' <summary>
        ''' icon name: check-circle
        ''' </summary>
        Public Shared Property check_circle As dbIconInfo

        ' check-circle-o 
        ''' <summary>
        ''' icon name: check-circle-o
        ''' </summary>
        Public Shared Property check_circle_o As dbIconInfo

        ' check-square 
        ''' <summary>
        ''' icon name: check-square
        ''' </summary>
        Public Shared Property check_square As dbIconInfo

        ' check-square-o 
        ''' <summary>
        ''' icon name: check-square-o
        ''' </summary>
        Public Shared Property check_square_o As dbIconInfo

        ' child 
        ''' <summary>
        ''' icon name: child
        ''' </summary>
        Public Shared Property child As dbIconInfo

        ' circle 
        ''' <summary>
        ''' icon name: circle
        ''' </summary>
        Public Shared Property circle As dbIconInfo

        ' circle-o 
        ''' <summary>
        ''' icon name: circle-o
        ''' </summary>
        Public Shared Property circle_o As dbIconInfo

        ' circle-o-notch 
        ''' <summary>
        ''' icon name: circle-o-notch
        ''' </summary>
        Public Shared Property circle_o_notch As dbIconInfo

        ' circle-thin 
        ''' <summary>
        ''' icon name: circle-thin
        ''' </summary>
        Public Shared Property circle_thin As dbIconInfo

        ' clock-o 
        ''' <summary>
        ''' icon name: clock-o
        ''' </summary>
        Public Shared Property clock_o As dbIconInfo

        ' clone 
        ''' <summary>
        ''' icon name: clone
        ''' </summary>
        Public Shared Property clone As dbIconInfo

        ' close 
        ''' <summary>
        ''' icon name: close
        ''' </summary>
        Public Shared Property close As dbIconInfo

        ' cloud 
        ''' <summary>
        ''' icon name: cloud
        ''' </summary>
        Public Shared Property cloud As dbIconInfo

        ' cloud-download 
        ''' <summary>
        ''' icon name: cloud-download
        ''' </summary>
        Public Shared Property cloud_download As dbIconInfo

        ' cloud-upload 
        ''' <summary>
        ''' icon name: cloud-upload
        ''' </summary>
        Public Shared Property cloud_upload As dbIconInfo

        ' code 
        ''' <summary>
        ''' icon name: code
        ''' </summary>
        Public Shared Property code As dbIconInfo

        ' code-fork 
        ''' <summary>
        ''' icon name: code-fork
        ''' </summary>
        Public Shared Property code_fork As dbIconInfo

        ' coffee 
        ''' <summary>
        ''' icon name: coffee
        ''' </summary>
        Public Shared Property coffee As dbIconInfo

        ' cog 
        ''' <summary>
        ''' icon name: cog
        ''' </summary>
        Public Shared Property cog As dbIconInfo

        ' cogs 
        ''' <summary>
        ''' icon name: cogs
        ''' </summary>
        Public Shared Property cogs As dbIconInfo

        ' comment 
        ''' <summary>
        ''' icon name: comment
        ''' </summary>
        Public Shared Property comment As dbIconInfo

        ' comment-o 
        ''' <summary>
        ''' icon name: comment-o
        ''' </summary>
        Public Shared Property comment_o As dbIconInfo

        ' commenting 
        ''' <summary>
        ''' icon name: commenting
        ''' </summary>
        Public Shared Property commenting As dbIconInfo

        ' commenting-o 
        ''' <summary>
        ''' icon name: commenting-o
        ''' </summary>
        Public Shared Property commenting_o As dbIconInfo

        ' comments 
        ''' <summary>
        ''' icon name: comments
        ''' </summary>
        Public Shared Property comments As dbIconInfo

        ' comments-o 
        ''' <summary>
        ''' icon name: comments-o
        ''' </summary>
        Public Shared Property comments_o As dbIconInfo

        ' compass 
        ''' <summary>
        ''' icon name: compass
        ''' </summary>
        Public Shared Property compass As dbIconInfo

        ' copyright 
        ''' <summary>
        ''' icon name: copyright
        ''' </summary>
        Public Shared Property copyright As dbIconInfo

        ' creative-commons 
        ''' <summary>
        ''' icon name: creative-commons
        ''' </summary>
        Public Shared Property creative_commons As dbIconInfo

        ' credit-card 
        ''' <summary>
        ''' icon name: credit-card
        ''' </summary>
        Public Shared Property credit_card As dbIconInfo

        ' credit-card-alt 
        ''' <summary>
        ''' icon name: credit-card-alt
        ''' </summary>
        Public Shared Property credit_card_alt As dbIconInfo

        ' crop 
        ''' <summary>
        ''' icon name: crop
        ''' </summary>
        Public Shared Property crop As dbIconInfo

        ' crosshairs 
        ''' <summary>
        ''' icon name: crosshairs
        ''' </summary>
        Public Shared Property crosshairs As dbIconInfo

        ' cube 
        ''' <summary>
        ''' icon name: cube
        ''' </summary>
        Public Shared Property cube As dbIconInfo

        ' cubes 
        ''' <summary>
        ''' icon name: cubes
        ''' </summary>
        Public Shared Property cubes As dbIconInfo

        ' cutlery 
        ''' <summary>
        ''' icon name: cutlery
        ''' </summary>
        Public Shared Property cutlery As dbIconInfo

        ' dashboard 
        ''' <summary>
        ''' icon name: dashboard
        ''' </summary>
        Public Shared Property dashboard As dbIconInfo

        ' database 
        ''' <summary>
        ''' icon name: database
        ''' </summary>
        Public Shared Property database As dbIconInfo

        ' deaf 
        ''' <summary>
        ''' icon name: deaf
        ''' </summary>
        Public Shared Property deaf As dbIconInfo

        ' deafness 
        ''' <summary>
        ''' icon name: deafness
        ''' </summary>
        Public Shared Property deafness As dbIconInfo

        ' desktop 
        ''' <summary>
        ''' icon name: desktop
        ''' </summary>
        Public Shared Property desktop As dbIconInfo

        ' diamond 
        ''' <summary>
        ''' icon name: diamond
        ''' </summary>
        Public Shared Property diamond As dbIconInfo

        ' dot-circle-o 
        ''' <summary>
        ''' icon name: dot-circle-o
        ''' </summary>
        Public Shared Property dot_circle_o As dbIconInfo

        ' download 
        ''' <summary>
        ''' icon name: download
        ''' </summary>
        Public Shared Property download As dbIconInfo

        ' drivers-license 
        ''' <summary>
        ''' icon name: drivers-license
        ''' </summary>
        Public Shared Property drivers_license As dbIconInfo

        ' drivers-license-o 
        ''' <summary>
        ''' icon name: drivers-license-o
        ''' </summary>
        Public Shared Property drivers_license_o As dbIconInfo

        ' edit 
        ''' <summary>
        ''' icon name: edit
        ''' </summary>
        Public Shared Property edit As dbIconInfo

        ' ellipsis-h 
        ''' <summary>
        ''' icon name: ellipsis-h
        ''' </summary>
        Public Shared Property ellipsis_h As dbIconInfo

        ' ellipsis-v 
        ''' <summary>
        ''' icon name: ellipsis-v
        ''' </summary>
        Public Shared Property ellipsis_v As dbIconInfo

        ' envelope 
        ''' <summary>
        ''' icon name: envelope
        ''' </summary>
        Public Shared Property envelope As dbIconInfo

        ' envelope-o 
        ''' <summary>
        ''' icon name: envelope-o
        ''' </summary>
        Public Shared Property envelope_o As dbIconInfo

        ' envelope-open 
        ''' <summary>
        ''' icon name: envelope-open
        ''' </summary>
        Public Shared Property envelope_open As dbIconInfo

        ' envelope-open-o 
        ''' <summary>
        ''' icon name: envelope-open-o
        ''' </summary>
        Public Shared Property envelope_open_o As dbIconInfo

        ' envelope-square 
        ''' <summary>
        ''' icon name: envelope-square
        ''' </summary>
        Public Shared Property envelope_square As dbIconInfo

        ' eraser 
        ''' <summary>
        ''' icon name: eraser
        ''' </summary>
        Public Shared Property eraser As dbIconInfo

        ' exchange 
        ''' <summary>
        ''' icon name: exchange
        ''' </summary>
        Public Shared Property exchange As dbIconInfo

        ' exclamation 
        ''' <summary>
        ''' icon name: exclamation
        ''' </summary>
        Public Shared Property exclamation As dbIconInfo

        ' exclamation-circle 
        ''' <summary>
        ''' icon name: exclamation-circle
        ''' </summary>
        Public Shared Property exclamation_circle As dbIconInfo

        ' exclamation-triangle 
        ''' <summary>
        ''' icon name: exclamation-triangle
        ''' </summary>
        Public Shared Property exclamation_triangle As dbIconInfo

        ' external-link 
        ''' <summary>
        ''' icon name: external-link
        ''' </summary>
        Public Shared Property external_link As dbIconInfo

        ' external-link-square 
        ''' <summary>
        ''' icon name: external-link-square
        ''' </summary>
        Public Shared Property external_link_square As dbIconInfo

        ' eye 
        ''' <summary>
        ''' icon name: eye
        ''' </summary>
        Public Shared Property eye As dbIconInfo

        ' eye-slash 
        ''' <summary>
        ''' icon name: eye-slash
        ''' </summary>
        Public Shared Property eye_slash As dbIconInfo

        ' eyedropper 
        ''' <summary>
        ''' icon name: eyedropper
        ''' </summary>
        Public Shared Property eyedropper As dbIconInfo

        ' fax 
        ''' <summary>
        ''' icon name: fax
        ''' </summary>
        Public Shared Property fax As dbIconInfo

        ' feed 
        ''' <summary>
        ''' icon name: feed
        ''' </summary>
        Public Shared Property feed As dbIconInfo

        ' female 
        ''' <summary>
        ''' icon name: female
        ''' </summary>
        Public Shared Property female As dbIconInfo

        ' fighter-jet 
        ''' <summary>
        ''' icon name: fighter-jet
        ''' </summary>
        Public Shared Property fighter_jet As dbIconInfo

        ' file-archive-o 
        ''' <summary>
        ''' icon name: file-archive-o
        ''' </summary>
        Public Shared Property file_archive_o As dbIconInfo

        ' file-audio-o 
        ''' <summary>
        ''' icon name: file-audio-o
        ''' </summary>
        Public Shared Property file_audio_o As dbIconInfo

        ' file-code-o 
        ''' <summary>
        ''' icon name: file-code-o
        ''' </summary>
        Public Shared Property file_code_o As dbIconInfo

        ' file-excel-o 
        ''' <summary>
        ''' icon name: file-excel-o
        ''' </summary>
        Public Shared Property file_excel_o As dbIconInfo

        ' file-image-o 
        ''' <summary>
        ''' icon name: file-image-o
        ''' </summary>
        Public Shared Property file_image_o As dbIconInfo

        ' file-movie-o 
        ''' <summary>
        ''' icon name: file-movie-o
        ''' </summary>
        Public Shared Property file_movie_o As dbIconInfo

        ' file-pdf-o 
        ''' <summary>
        ''' icon name: file-pdf-o
        ''' </summary>
        Public Shared Property file_pdf_o As dbIconInfo

    End Class

End Class
