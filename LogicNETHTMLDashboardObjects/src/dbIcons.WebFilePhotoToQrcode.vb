' Declares a block of icon slots on the nested class dbIcons.Web, as public shared
' auto-implemented properties of type dbIconInfo, running alphabetically from file_photo_o to
' qrcode. Both classes are Partial, so these members merge at compile time with the other parts of
' dbIcons and Web, and each property name must be unique across all of those parts. No property
' here has an initializer or an accessor body, so each one holds Nothing until some code assigns
' it. Because each is Shared with a public setter, there is one value per application domain, and
' any caller that replaces it changes it for every later reader.
Imports Logic.NET.DataSetQueryEngine

Partial Public Class dbIcons

    Partial Public Class Web

        ''' <summary>
        ''' Properties are reached through the type, as dbIcons.Web.file_photo_o, with no instance
        ''' needed. Code that reads one before it has been set gets Nothing and must allow for that.
        ''' </summary>
        Public Shared Property file_photo_o As dbIconInfo
        ''' <summary>
        ''' file_picture_o is a separate slot from file_photo_o, so assigning one leaves the other
        ''' unchanged.
        ''' </summary>
        Public Shared Property file_picture_o As dbIconInfo
        Public Shared Property file_powerpoint_o As dbIconInfo
        Public Shared Property file_sound_o As dbIconInfo
        Public Shared Property file_video_o As dbIconInfo
        Public Shared Property file_word_o As dbIconInfo
        Public Shared Property file_zip_o As dbIconInfo
        Public Shared Property film As dbIconInfo
        Public Shared Property filter As dbIconInfo
        Public Shared Property fire As dbIconInfo
        Public Shared Property fire_extinguisher As dbIconInfo
        Public Shared Property flag As dbIconInfo
        Public Shared Property flag_checkered As dbIconInfo
        Public Shared Property flag_o As dbIconInfo
        Public Shared Property flash As dbIconInfo
        Public Shared Property flask As dbIconInfo
        ''' <summary>
        ''' The four folder slots, plain, _o, _open and _open_o, are stored independently, and no
        ''' code here links their values.
        ''' </summary>
        Public Shared Property folder As dbIconInfo
        Public Shared Property folder_o As dbIconInfo
        Public Shared Property folder_open As dbIconInfo
        Public Shared Property folder_open_o As dbIconInfo
        Public Shared Property frown_o As dbIconInfo
        Public Shared Property futbol_o As dbIconInfo
        Public Shared Property gamepad As dbIconInfo
        Public Shared Property gavel As dbIconInfo
        ''' <summary>
        ''' gear and gears are two distinct properties. Setting gear has no effect on what gears
        ''' returns.
        ''' </summary>
        Public Shared Property gear As dbIconInfo
        Public Shared Property gears As dbIconInfo
        Public Shared Property gift As dbIconInfo
        Public Shared Property glass As dbIconInfo
        Public Shared Property globe As dbIconInfo
        Public Shared Property graduation_cap As dbIconInfo
        ''' <summary>
        ''' Each hand_ slot has its own storage, so a consumer choosing a hand variant by name gets
        ''' only what was assigned under that exact name.
        ''' </summary>
        Public Shared Property hand_grab_o As dbIconInfo
        Public Shared Property hand_lizard_o As dbIconInfo
        Public Shared Property hand_paper_o As dbIconInfo
        Public Shared Property hand_peace_o As dbIconInfo
        Public Shared Property hand_pointer_o As dbIconInfo
        Public Shared Property hand_rock_o As dbIconInfo
        Public Shared Property hand_scissors_o As dbIconInfo
        Public Shared Property hand_spock_o As dbIconInfo
        Public Shared Property hand_stop_o As dbIconInfo
        Public Shared Property handshake_o As dbIconInfo
        Public Shared Property hard_of_hearing As dbIconInfo
        Public Shared Property hashtag As dbIconInfo
        Public Shared Property hdd_o As dbIconInfo
        Public Shared Property headphones As dbIconInfo
        Public Shared Property heart As dbIconInfo
        Public Shared Property heart_o As dbIconInfo
        Public Shared Property heartbeat As dbIconInfo
        Public Shared Property history As dbIconInfo
        Public Shared Property home As dbIconInfo
        Public Shared Property hotel As dbIconInfo
        Public Shared Property hourglass As dbIconInfo
        ''' <summary>
        ''' The numbered hourglass slots, hourglass_1 to hourglass_3, sit beside the named ones such
        ''' as hourglass_start and hourglass_half, and all of them are stored separately.
        ''' </summary>
        Public Shared Property hourglass_1 As dbIconInfo
        Public Shared Property hourglass_2 As dbIconInfo
        Public Shared Property hourglass_3 As dbIconInfo
        Public Shared Property hourglass_end As dbIconInfo
        Public Shared Property hourglass_half As dbIconInfo
        Public Shared Property hourglass_o As dbIconInfo
        Public Shared Property hourglass_start As dbIconInfo
        Public Shared Property i_cursor As dbIconInfo
        Public Shared Property id_badge As dbIconInfo
        Public Shared Property id_card As dbIconInfo
        Public Shared Property id_card_o As dbIconInfo
        ''' <summary>
        ''' image is independent of photo and picture_o further down. A caller who sets only one of
        ''' these still gets Nothing from the others.
        ''' </summary>
        Public Shared Property image As dbIconInfo
        Public Shared Property inbox As dbIconInfo
        Public Shared Property industry As dbIconInfo
        Public Shared Property info As dbIconInfo
        Public Shared Property info_circle As dbIconInfo
        Public Shared Property institution As dbIconInfo
        Public Shared Property key As dbIconInfo
        Public Shared Property keyboard_o As dbIconInfo
        Public Shared Property language As dbIconInfo
        Public Shared Property laptop As dbIconInfo
        Public Shared Property leaf As dbIconInfo
        Public Shared Property legal As dbIconInfo
        Public Shared Property lemon_o As dbIconInfo
        Public Shared Property level_down As dbIconInfo
        Public Shared Property level_up As dbIconInfo
        ''' <summary>
        ''' life_bouy, life_buoy, life_ring and life_saver are four independent properties. Callers
        ''' that mix these spellings see whatever was assigned under each exact name, and Nothing
        ''' for any that were never set.
        ''' </summary>
        Public Shared Property life_bouy As dbIconInfo
        Public Shared Property life_buoy As dbIconInfo
        Public Shared Property life_ring As dbIconInfo
        Public Shared Property life_saver As dbIconInfo
        Public Shared Property lightbulb_o As dbIconInfo
        Public Shared Property line_chart As dbIconInfo
        Public Shared Property location_arrow As dbIconInfo
        Public Shared Property lock As dbIconInfo
        Public Shared Property low_vision As dbIconInfo
        Public Shared Property magic As dbIconInfo
        Public Shared Property magnet As dbIconInfo
        ''' <summary>
        ''' mail_forward, mail_reply and mail_reply_all are each their own slot, and no value is
        ''' shared among them.
        ''' </summary>
        Public Shared Property mail_forward As dbIconInfo
        Public Shared Property mail_reply As dbIconInfo
        Public Shared Property mail_reply_all As dbIconInfo
        Public Shared Property male As dbIconInfo
        Public Shared Property map As dbIconInfo
        Public Shared Property map_marker As dbIconInfo
        Public Shared Property map_o As dbIconInfo
        Public Shared Property map_pin As dbIconInfo
        Public Shared Property map_signs As dbIconInfo
        Public Shared Property meh_o As dbIconInfo
        Public Shared Property microchip As dbIconInfo
        Public Shared Property microphone As dbIconInfo
        Public Shared Property microphone_slash As dbIconInfo
        Public Shared Property minus As dbIconInfo
        Public Shared Property minus_circle As dbIconInfo
        Public Shared Property minus_square As dbIconInfo
        Public Shared Property minus_square_o As dbIconInfo
        ''' <summary>
        ''' mobile and mobile_phone are separate properties, so both must be assigned if callers use
        ''' both names.
        ''' </summary>
        Public Shared Property mobile As dbIconInfo
        Public Shared Property mobile_phone As dbIconInfo
        Public Shared Property money As dbIconInfo
        Public Shared Property moon_o As dbIconInfo
        ''' <summary>
        ''' mortar_board is a different property from graduation_cap declared earlier. Assigning one
        ''' does not fill the other.
        ''' </summary>
        Public Shared Property mortar_board As dbIconInfo
        Public Shared Property motorcycle As dbIconInfo
        Public Shared Property mouse_pointer As dbIconInfo
        Public Shared Property music As dbIconInfo
        Public Shared Property navicon As dbIconInfo
        Public Shared Property newspaper_o As dbIconInfo
        Public Shared Property object_group As dbIconInfo
        Public Shared Property object_ungroup As dbIconInfo
        Public Shared Property paint_brush As dbIconInfo
        Public Shared Property paper_plane As dbIconInfo
        Public Shared Property paper_plane_o As dbIconInfo
        Public Shared Property paw As dbIconInfo
        Public Shared Property pencil As dbIconInfo
        ''' <summary>
        ''' pencil, pencil_square and pencil_square_o each keep their own value. The same holds for
        ''' the plus_ and minus_ families around them.
        ''' </summary>
        Public Shared Property pencil_square As dbIconInfo
        Public Shared Property pencil_square_o As dbIconInfo
        Public Shared Property percent As dbIconInfo
        Public Shared Property phone As dbIconInfo
        Public Shared Property phone_square As dbIconInfo
        ''' <summary>
        ''' photo is stored apart from image and picture_o, and consumers referring to it get only
        ''' what was set on photo itself.
        ''' </summary>
        Public Shared Property photo As dbIconInfo
        Public Shared Property picture_o As dbIconInfo
        Public Shared Property pie_chart As dbIconInfo
        Public Shared Property plane As dbIconInfo
        Public Shared Property plug As dbIconInfo
        Public Shared Property plus As dbIconInfo
        Public Shared Property plus_circle As dbIconInfo
        Public Shared Property plus_square As dbIconInfo
        Public Shared Property plus_square_o As dbIconInfo
        Public Shared Property podcast As dbIconInfo
        Public Shared Property power_off As dbIconInfo
        Public Shared Property print As dbIconInfo
        Public Shared Property puzzle_piece As dbIconInfo
        ''' <summary>
        ''' qrcode closes this part of Web. Any later alphabetical entries must be declared in
        ''' another part of the class and must not reuse any name declared here.
        ''' </summary>
        Public Shared Property qrcode As dbIconInfo

    End Class

End Class
