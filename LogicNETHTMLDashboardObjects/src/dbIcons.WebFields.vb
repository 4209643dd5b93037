Imports System.Drawing

Partial Public Class dbIcons

#Region " Direct Web Fix Icon Info "

    Partial Public Class Web

        ''' <summary>
        ''' Each field below holds one icon's dbIconInfo. Being Private Shared, it is a single slot
        ''' for the whole application domain, shared by every caller rather than held per instance
        ''' of Web or dbIcons.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _address_book As dbIconInfo
        ''' <summary>
        ''' A name with an _o suffix is its own field, separate from the name without it. Filling
        ''' _address_book leaves _address_book_o as Nothing, and the reverse also holds.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _address_book_o As dbIconInfo
        ''' <summary>
        ''' _address_card and _address_card_o follow the address book pair and share its form: the
        ''' DebuggerBrowsable attribute, Private Shared storage and the dbIconInfo type. A new entry
        ''' copied from any line in this run gets the same visibility, lifetime and debugger
        ''' treatment.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _address_card As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _address_card_o As dbIconInfo
        ''' <summary>
        ''' DebuggerBrowsableState.Never only changes what debugger windows list. When Web is
        ''' inspected in Locals, Watch or a DataTip, these fields do not appear. Reads and writes at
        ''' run time behave exactly as they would without the attribute. To check a slot while
        ''' debugging, type the field name into a watch expression or step into the code that
        ''' assigns it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _adjust As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _anchor As dbIconInfo
        ''' <summary>
        ''' No field here has an initializer, so loading Web runs no code for them, and each starts
        ''' at dbIconInfo's default value. Any other value must come from an assignment made in Web
        ''' itself or in a type nested inside it, because Private keeps every other type, including
        ''' the enclosing dbIcons, from naming the field.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _archive As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _area_chart As dbIconInfo
        ''' <summary>
        ''' _arrows, _arrows_h and _arrows_v are three slots told apart only by their suffixes.
        ''' Giving one of them a value gives none to the other two.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _arrows As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _arrows_h As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _arrows_v As dbIconInfo
        ''' <summary>
        ''' Declaration order has no effect here. With no initializers there is nothing to run in
        ''' sequence, so this entry sitting after the arrows instead of in alphabetical order
        ''' changes no behaviour. Entries can be moved or sorted freely.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _american_sign_language_interpreting As dbIconInfo
        ''' <summary>
        ''' Web is declared Partial, so every Partial Public Class Web block inside dbIcons in the
        ''' same project merges with this one into a single type. Code in any of those blocks can
        ''' read and assign these slots directly, as though they were declared beside it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _assistive_listening_systems As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _asterisk As dbIconInfo
        ''' <summary>
        ''' Visual Basic binds field references by name at compile time. Placing _question straight
        ''' after _at therefore leaves every reference to either field reaching the same slot as
        ''' before.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _at As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _question As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _question_circle As dbIconInfo
        ''' <summary>
        ''' _question, _question_circle and _question_circle_o share a stem, but a stem creates no
        ''' link in the language. Assigning _question_circle leaves _question exactly as it was.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _question_circle_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _quote_left As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _quote_right As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _random As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _recycle As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _refresh As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _registered As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _remove As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _reorder As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _reply As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _reply_all As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _retweet As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _road As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _rocket As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _rss As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _rss_square As dbIconInfo
        ''' <summary>
        ''' _s15 sits between _rss_square and _search. Like every other slot it is typed dbIconInfo,
        ''' so any code that assigns it must supply a dbIconInfo or a value the compiler can convert
        ''' to that type.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _s15 As dbIconInfo
        ''' <summary>
        ''' Each slot is Private, so renaming one such as _search means updating code within Web
        ''' only, because nothing outside the type can name it. A missed direct reference is
        ''' reported at compile time, not discovered at run time.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _search As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _search_minus As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _search_plus As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _send As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _send_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _server As dbIconInfo
        ''' <summary>
        ''' _share, _share_alt, _share_alt_square, _share_square and _share_square_o are five
        ''' fields. Code that needs every variant filled must assign all five, one by one.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _share As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _share_alt As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _share_alt_square As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _share_square As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _share_square_o As dbIconInfo
        ''' <summary>
        ''' A Shared field has no instance behind it, so a value stored in _shield stays reachable
        ''' for as long as the application domain runs. Nothing declared here ever clears it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _shield As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _ship As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _shopping_bag As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _shopping_basket As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _shopping_cart As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _shower As dbIconInfo
        ''' <summary>
        ''' _sign_in, _sign_language, _sign_out and _signing are four distinct fields, with _signal
        ''' between them. Identifiers this close differ by a single character or underscore, so
        ''' references to them should be checked by exact name.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sign_in As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sign_language As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sign_out As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _signal As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _signing As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sitemap As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sliders As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _smile_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _snowflake_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _soccer_ball_o As dbIconInfo
        ''' <summary>
        ''' The eleven fields from _sort to _sort_up are unrelated in the language. _sort_asc and
        ''' _sort_up are distinct slots, and so are _sort_desc and _sort_down. Filling one member of
        ''' such a pair leaves its partner at the default value until it is assigned too.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_alpha_asc As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_alpha_desc As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_amount_asc As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_amount_desc As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_asc As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_desc As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_down As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_numeric_asc As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_numeric_desc As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sort_up As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _space_shuttle As dbIconInfo
        ''' <summary>
        ''' Nothing in these declarations coordinates threads. Each shared slot is one storage
        ''' location, so if more than one thread assigns the same field, the code performing those
        ''' writes decides how they are ordered.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _spinner As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _spoon As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _square As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _square_o As dbIconInfo
        ''' <summary>
        ''' The six fields from _star to _star_o include _star_half, _star_half_empty,
        ''' _star_half_full and _star_half_o as four distinct slots. Code that needs all four half
        ''' variants must assign each one.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _star As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _star_half As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _star_half_empty As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _star_half_full As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _star_half_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _star_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sticky_note As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sticky_note_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _street_view As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _suitcase As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _sun_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _support As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tablet As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tachometer As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tag As dbIconInfo
        ''' <summary>
        ''' _tag and _tags differ by a single letter but are separate fields. Because both names
        ''' exist, a reference that uses the wrong one still compiles and reads the other slot, with
        ''' no error to flag it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tags As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tasks As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _taxi As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _television As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _terminal As dbIconInfo
        ''' <summary>
        ''' _thermometer on its own is an eleventh field beside the ten level fields that follow.
        ''' Assigning it touches none of those ten.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer As dbIconInfo
        ''' <summary>
        ''' As with the battery slots, _thermometer_0 to _thermometer_4 and the named levels that
        ''' follow are ten independent fields, with no shared object between them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_0 As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_1 As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_2 As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_3 As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_4 As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_empty As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_full As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_half As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_quarter As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thermometer_three_quarters As dbIconInfo
        ''' <summary>
        ''' _thumbs_o_down and _thumbs_o_up carry the o inside the name rather than at the end. A
        ''' search for names ending in _o will not find them, yet they are still slots separate from
        ''' _thumbs_down and _thumbs_up.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thumb_tack As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thumbs_down As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thumbs_o_down As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thumbs_o_up As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _thumbs_up As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _ticket As dbIconInfo
        ''' <summary>
        ''' _times, _close, _remove and _window_close are all separate slots. Assigning any one of
        ''' them leaves the others unchanged.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _times As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _times_circle As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _times_circle_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _times_rectangle As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _times_rectangle_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tint As dbIconInfo
        ''' <summary>
        ''' The six fields from _toggle_down to _toggle_up, including _toggle_off and _toggle_on,
        ''' are independent. Setting _toggle_on, for example, does not alter _toggle_off.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _toggle_down As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _toggle_left As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _toggle_off As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _toggle_on As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _toggle_right As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _toggle_up As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _trademark As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _trash As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _trash_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tree As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _trophy As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _truck As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tty As dbIconInfo
        ''' <summary>
        ''' _tv and _television are separate fields. Filling one does not fill the other.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _tv As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _umbrella As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _universal_access As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _university As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _unlock As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _unlock_alt As dbIconInfo
        ''' <summary>
        ''' _unsorted and _sort are unrelated fields despite the shared stem. The compiler treats
        ''' each identifier as a whole, so no prefix or suffix ties one slot to another anywhere in
        ''' this list.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _unsorted As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _upload As dbIconInfo
        ''' <summary>
        ''' The eight fields from _user to _users include _user_times, which is separate from _times
        ''' and from the slots named alongside _times above. Assigning _user_times changes neither.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _user As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _user_circle As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _user_circle_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _user_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _user_plus As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _user_secret As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _user_times As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _users As dbIconInfo
        ''' <summary>
        ''' _vcard and _vcard_o are separate from _address_card and _address_card_o. That makes four
        ''' slots, each with its own value and each assigned on its own.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _vcard As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _vcard_o As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _video_camera As dbIconInfo
        ''' <summary>
        ''' _volume_control_phone, _volume_down, _volume_off and _volume_up are four fields. Reading
        ''' any one that has not been assigned yields dbIconInfo's default value, not the value of a
        ''' sibling.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _volume_control_phone As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _volume_down As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _volume_off As dbIconInfo
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _volume_up As dbIconInfo
        ''' <summary>
        ''' A new slot needs the same attribute, modifiers and type, and may go in any Web block.
        ''' Reusing a name already declared here, even from a different partial block of Web, is a
        ''' duplicate declaration that the compiler rejects.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _warning As dbIconInfo

    End Class
#End Region


End Class
