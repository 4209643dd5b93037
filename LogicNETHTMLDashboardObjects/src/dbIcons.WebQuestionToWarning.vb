' ReSharper disable InconsistentNaming
Partial Public Class dbIcons
    Partial Public Class Web

        ''' <summary>
        ''' Visual Basic matches names without regard to letter case. A new entry must therefore
        ''' differ from every existing one by more than case, or the declaration will clash. The
        ''' lowercase, underscored spelling is kept as it stands.
        ''' </summary>
        Public Shared Property question As dbIconInfo
            Get
                ' The getter returns whatever was stored last, including Nothing. It builds no
                ' default and checks nothing, so an entry that was never set, or was set to
                ' Nothing, reaches the caller unchanged.
                Return _question
            End Get
            Set(value As dbIconInfo)
                ' The setter accepts any value, Nothing included, and performs no validation.
                ' Anything that must hold for an icon description has to be checked before the
                ' assignment. The new value replaces the entry for every later reader across the
                ' program. A value read before the assignment is not changed by it. No lock is
                ' taken here. Code that replaces entries while other threads are reading them has
                ' to order those steps itself.
                _question = value
            End Set
        End Property

        ''' <summary>
        ''' question_circle keeps its own value, apart from question. Assigning question leaves this
        ''' entry as it was, and the reverse holds too. Because the property is Shared, callers
        ''' reach it as dbIcons.Web.question_circle without creating a Web object.
        ''' </summary>
        Public Shared Property question_circle As dbIconInfo
            Get
                ' Reading does not build or replace anything, so two reads with no assignment
                ' between them give back the same stored value. A caller that dereferences the
                ' result directly fails with a NullReferenceException while the entry is still
                ' Nothing. The null-conditional ?. avoids that where an entry may be unset.
                Return _question_circle
            End Get
            Set(value As dbIconInfo)
                ' Whatever is assigned here is what every later read of question_circle returns.
                ' No other entry of Web is touched, so replacing a whole set of icons means
                ' assigning each entry separately.
                _question_circle = value
            End Set
        End Property

        ''' <summary>
        ''' question_circle_o and question_circle are distinct members despite the shared prefix.
        ''' The entries are laid out in ordinal order, and a name sorts straight after any name that
        ''' is its prefix, so question_circle_o follows question_circle. A new entry keeps that
        ''' layout by going where its name sorts.
        ''' </summary>
        Public Shared Property question_circle_o As dbIconInfo
            Get
                Return _question_circle_o
            End Get
            Set(value As dbIconInfo)
                _question_circle_o = value
            End Set
        End Property

        ''' <summary>
        ''' quote_left and quote_right are two independent stores, and nothing in Web chooses
        ''' between them. A caller that picks one from a condition does so itself, for example
        ''' If(atStart, dbIcons.Web.quote_left, dbIcons.Web.quote_right).
        ''' </summary>
        Public Shared Property quote_left As dbIconInfo
            Get
                Return _quote_left
            End Get
            Set(value As dbIconInfo)
                ' The setter writes _quote_right, the same field the getter returns. When a block
                ' is copied to add an entry, both the Return and the assignment must be renamed
                ' together. If they named different fields, a value written through quote_right
                ' would never come back from it.
                _quote_left = value
            End Set
        End Property

        Public Shared Property quote_right As dbIconInfo
            Get
                Return _quote_right
            End Get
            Set(value As dbIconInfo)
                _quote_right = value
            End Set
        End Property

        ''' <summary>
        ''' Inside Web, an unqualified random or Random used as a value resolves to this Shared
        ''' property, because members of the enclosing class are found before imported namespaces.
        ''' Code added to Web that needs the framework's random number class can write System.Random
        ''' to avoid the clash.
        ''' </summary>
        Public Shared Property random As dbIconInfo
            Get
                ' The getter hands back the stored field unchanged. The value therefore depends
                ' only on the last assignment, and nothing is chosen or computed when it is read.
                Return _random
            End Get
            Set(value As dbIconInfo)
                _random = value
            End Set
        End Property

        Public Shared Property recycle As dbIconInfo
            Get
                Return _recycle
            End Get
            Set(value As dbIconInfo)
                _recycle = value
            End Set
        End Property

        ''' <summary>
        ''' refresh, like remove, reply and search further down, is an ordinary identifier in Visual
        ''' Basic and needs no square brackets. An entry whose name matched a keyword, such as Stop
        ''' or Step in any letter case, would have to be declared and referenced as [Stop] or
        ''' [Step].
        ''' </summary>
        Public Shared Property refresh As dbIconInfo
            Get
                Return _refresh
            End Get
            Set(value As dbIconInfo)
                _refresh = value
            End Set
        End Property

        Public Shared Property registered As dbIconInfo
            Get
                Return _registered
            End Get
            Set(value As dbIconInfo)
                _registered = value
            End Set
        End Property

        ''' <summary>
        ''' remove is an entry name, not an operation. Reading it returns the stored value, and no
        ''' member here takes entries out. Assigning Nothing through a setter is the only way shown
        ''' to empty an entry.
        ''' </summary>
        Public Shared Property remove As dbIconInfo
            Get
                Return _remove
            End Get
            Set(value As dbIconInfo)
                _remove = value
            End Set
        End Property

        Public Shared Property reorder As dbIconInfo
            Get
                Return _reorder
            End Get
            Set(value As dbIconInfo)
                _reorder = value
            End Set
        End Property

        Public Shared Property reply As dbIconInfo
            Get
                Return _reply
            End Get
            Set(value As dbIconInfo)
                _reply = value
            End Set
        End Property

        Public Shared Property reply_all As dbIconInfo
            Get
                Return _reply_all
            End Get
            Set(value As dbIconInfo)
                _reply_all = value
            End Set
        End Property

        Public Shared Property retweet As dbIconInfo
            Get
                Return _retweet
            End Get
            Set(value As dbIconInfo)
                _retweet = value
            End Set
        End Property

        Public Shared Property road As dbIconInfo
            Get
                Return _road
            End Get
            Set(value As dbIconInfo)
                _road = value
            End Set
        End Property

        Public Shared Property rocket As dbIconInfo
            Get
                Return _rocket
            End Get
            Set(value As dbIconInfo)
                _rocket = value
            End Set
        End Property

        ''' <summary>
        ''' When one name is a prefix of another, the shorter one sorts first, so rss comes before
        ''' rss_square and the pair stays together.
        ''' </summary>
        Public Shared Property rss As dbIconInfo
            Get
                Return _rss
            End Get
            Set(value As dbIconInfo)
                _rss = value
            End Set
        End Property

        Public Shared Property rss_square As dbIconInfo
            Get
                Return _rss_square
            End Get
            Set(value As dbIconInfo)
                _rss_square = value
            End Set
        End Property

        ''' <summary>
        ''' s15 sorts between rss_square and search because, in ordinal comparison, the digit 1
        ''' comes before every lowercase letter. Its place here follows that rule alone.
        ''' </summary>
        Public Shared Property s15 As dbIconInfo
            Get
                Return _s15
            End Get
            Set(value As dbIconInfo)
                _s15 = value
            End Set
        End Property

        ''' <summary>
        ''' search, search_minus and search_plus are three separate Shared entries with three
        ''' fields. Changing search leaves the other two holding whatever they held before.
        ''' </summary>
        Public Shared Property search As dbIconInfo
            Get
                Return _search
            End Get
            Set(value As dbIconInfo)
                _search = value
            End Set
        End Property

        Public Shared Property search_minus As dbIconInfo
            Get
                Return _search_minus
            End Get
            Set(value As dbIconInfo)
                _search_minus = value
            End Set
        End Property

        Public Shared Property search_plus As dbIconInfo
            Get
                Return _search_plus
            End Get
            Set(value As dbIconInfo)
                _search_plus = value
            End Set
        End Property

        Public Shared Property send As dbIconInfo
            Get
                Return _send
            End Get
            Set(value As dbIconInfo)
                _send = value
            End Set
        End Property

        Public Shared Property send_o As dbIconInfo
            Get
                Return _send_o
            End Get
            Set(value As dbIconInfo)
                _send_o = value
            End Set
        End Property

        Public Shared Property server As dbIconInfo
            Get
                Return _server
            End Get
            Set(value As dbIconInfo)
                _server = value
            End Set
        End Property

        ''' <summary>
        ''' share, share_alt, share_alt_square, share_square and share_square_o are five independent
        ''' stores. Their order follows the characters after share_: alt sorts before square, so
        ''' both share_alt entries come first.
        ''' </summary>
        Public Shared Property share As dbIconInfo
            Get
                Return _share
            End Get
            Set(value As dbIconInfo)
                _share = value
            End Set
        End Property

        Public Shared Property share_alt As dbIconInfo
            Get
                Return _share_alt
            End Get
            Set(value As dbIconInfo)
                _share_alt = value
            End Set
        End Property

        Public Shared Property share_alt_square As dbIconInfo
            Get
                Return _share_alt_square
            End Get
            Set(value As dbIconInfo)
                _share_alt_square = value
            End Set
        End Property

        Public Shared Property share_square As dbIconInfo
            Get
                Return _share_square
            End Get
            Set(value As dbIconInfo)
                _share_square = value
            End Set
        End Property

        Public Shared Property share_square_o As dbIconInfo
            Get
                Return _share_square_o
            End Get
            Set(value As dbIconInfo)
                _share_square_o = value
            End Set
        End Property

        Public Shared Property shield As dbIconInfo
            Get
                Return _shield
            End Get
            Set(value As dbIconInfo)
                _shield = value
            End Set
        End Property

        Public Shared Property ship As dbIconInfo
            Get
                Return _ship
            End Get
            Set(value As dbIconInfo)
                _ship = value
            End Set
        End Property

        Public Shared Property shopping_bag As dbIconInfo
            Get
                Return _shopping_bag
            End Get
            Set(value As dbIconInfo)
                _shopping_bag = value
            End Set
        End Property

        Public Shared Property shopping_basket As dbIconInfo
            Get
                Return _shopping_basket
            End Get
            Set(value As dbIconInfo)
                _shopping_basket = value
            End Set
        End Property

        Public Shared Property shopping_cart As dbIconInfo
            Get
                Return _shopping_cart
            End Get
            Set(value As dbIconInfo)
                _shopping_cart = value
            End Set
        End Property

        Public Shared Property shower As dbIconInfo
            Get
                Return _shower
            End Get
            Set(value As dbIconInfo)
                _shower = value
            End Set
        End Property

        ''' <summary>
        ''' sign_in, sign_language and sign_out come before signal and signing because the
        ''' underscore, code 95, sorts before lowercase letters, codes 97 and up, in ordinal order.
        ''' A new name beginning with sign is placed by that same comparison, not by a dictionary
        ''' order that skips punctuation.
        ''' </summary>
        Public Shared Property sign_in As dbIconInfo
            Get
                Return _sign_in
            End Get
            Set(value As dbIconInfo)
                _sign_in = value
            End Set
        End Property

        Public Shared Property sign_language As dbIconInfo
            Get
                Return _sign_language
            End Get
            Set(value As dbIconInfo)
                _sign_language = value
            End Set
        End Property

        Public Shared Property sign_out As dbIconInfo
            Get
                Return _sign_out
            End Get
            Set(value As dbIconInfo)
                _sign_out = value
            End Set
        End Property

        Public Shared Property signal As dbIconInfo
            Get
                Return _signal
            End Get
            Set(value As dbIconInfo)
                _signal = value
            End Set
        End Property

        Public Shared Property signing As dbIconInfo
            Get
                Return _signing
            End Get
            Set(value As dbIconInfo)
                _signing = value
            End Set
        End Property

        Public Shared Property sitemap As dbIconInfo
            Get
                Return _sitemap
            End Get
            Set(value As dbIconInfo)
                _sitemap = value
            End Set
        End Property

        Public Shared Property sliders As dbIconInfo
            Get
                Return _sliders
            End Get
            Set(value As dbIconInfo)
                _sliders = value
            End Set
        End Property

        Public Shared Property smile_o As dbIconInfo
            Get
                Return _smile_o
            End Get
            Set(value As dbIconInfo)
                _smile_o = value
            End Set
        End Property

        Public Shared Property snowflake_o As dbIconInfo
            Get
                Return _snowflake_o
            End Get
            Set(value As dbIconInfo)
                _snowflake_o = value
            End Set
        End Property

        Public Shared Property soccer_ball_o As dbIconInfo
            Get
                Return _soccer_ball_o
            End Get
            Set(value As dbIconInfo)
                _soccer_ball_o = value
            End Set
        End Property

        ''' <summary>
        ''' sort and the ten entries named sort_ that follow are independent of one another. Code
        ''' that pairs sort_alpha_asc with sort_alpha_desc has to read both entries itself, since no
        ''' member here returns them together.
        ''' </summary>
        Public Shared Property sort As dbIconInfo
            Get
                Return _sort
            End Get
            Set(value As dbIconInfo)
                _sort = value
            End Set
        End Property

        ''' <summary>
        ''' Names are compared character by character. sort_alpha_ and sort_amount_ share sort_a,
        ''' then l (108) comes before m (109). So both sort_alpha entries precede both sort_amount
        ''' entries.
        ''' </summary>
        Public Shared Property sort_alpha_asc As dbIconInfo
            Get
                Return _sort_alpha_asc
            End Get
            Set(value As dbIconInfo)
                _sort_alpha_asc = value
            End Set
        End Property

        Public Shared Property sort_alpha_desc As dbIconInfo
            Get
                Return _sort_alpha_desc
            End Get
            Set(value As dbIconInfo)
                _sort_alpha_desc = value
            End Set
        End Property

        Public Shared Property sort_amount_asc As dbIconInfo
            Get
                Return _sort_amount_asc
            End Get
            Set(value As dbIconInfo)
                _sort_amount_asc = value
            End Set
        End Property

        Public Shared Property sort_amount_desc As dbIconInfo
            Get
                Return _sort_amount_desc
            End Get
            Set(value As dbIconInfo)
                _sort_amount_desc = value
            End Set
        End Property

        Public Shared Property sort_asc As dbIconInfo
            Get
                Return _sort_asc
            End Get
            Set(value As dbIconInfo)
                _sort_asc = value
            End Set
        End Property

        Public Shared Property sort_desc As dbIconInfo
            Get
                Return _sort_desc
            End Get
            Set(value As dbIconInfo)
                _sort_desc = value
            End Set
        End Property

        ''' <summary>
        ''' sort_down and sort_desc have different backing fields, _sort_down and _sort_desc.
        ''' Assigning one does not affect the other, so a caller must use the exact name it means.
        ''' </summary>
        Public Shared Property sort_down As dbIconInfo
            Get
                Return _sort_down
            End Get
            Set(value As dbIconInfo)
                _sort_down = value
            End Set
        End Property

        Public Shared Property sort_numeric_asc As dbIconInfo
            Get
                Return _sort_numeric_asc
            End Get
            Set(value As dbIconInfo)
                _sort_numeric_asc = value
            End Set
        End Property

        Public Shared Property sort_numeric_desc As dbIconInfo
            Get
                Return _sort_numeric_desc
            End Get
            Set(value As dbIconInfo)
                _sort_numeric_desc = value
            End Set
        End Property

        ''' <summary>
        ''' sort_up comes after sort_numeric_desc because u sorts after n. sort_asc, sort_desc and
        ''' sort_down sit earlier because a and d come before n.
        ''' </summary>
        Public Shared Property sort_up As dbIconInfo
            Get
                Return _sort_up
            End Get
            Set(value As dbIconInfo)
                _sort_up = value
            End Set
        End Property

        Public Shared Property space_shuttle As dbIconInfo
            Get
                Return _space_shuttle
            End Get
            Set(value As dbIconInfo)
                _space_shuttle = value
            End Set
        End Property

        Public Shared Property spinner As dbIconInfo
            Get
                Return _spinner
            End Get
            Set(value As dbIconInfo)
                _spinner = value
            End Set
        End Property

        Public Shared Property spoon As dbIconInfo
            Get
                Return _spoon
            End Get
            Set(value As dbIconInfo)
                _spoon = value
            End Set
        End Property

        Public Shared Property square As dbIconInfo
            Get
                Return _square
            End Get
            Set(value As dbIconInfo)
                _square = value
            End Set
        End Property

        Public Shared Property square_o As dbIconInfo
            Get
                Return _square_o
            End Get
            Set(value As dbIconInfo)
                _square_o = value
            End Set
        End Property

        ''' <summary>
        ''' star, star_half, star_half_empty, star_half_full, star_half_o and star_o are six
        ''' separate stores. A caller that shows several of them reads each one at that moment and
        ''' gets whatever value that entry then holds.
        ''' </summary>
        Public Shared Property star As dbIconInfo
            Get
                Return _star
            End Get
            Set(value As dbIconInfo)
                _star = value
            End Set
        End Property

        Public Shared Property star_half As dbIconInfo
            Get
                Return _star_half
            End Get
            Set(value As dbIconInfo)
                _star_half = value
            End Set
        End Property

        Public Shared Property star_half_empty As dbIconInfo
            Get
                Return _star_half_empty
            End Get
            Set(value As dbIconInfo)
                _star_half_empty = value
            End Set
        End Property

        Public Shared Property star_half_full As dbIconInfo
            Get
                Return _star_half_full
            End Get
            Set(value As dbIconInfo)
                _star_half_full = value
            End Set
        End Property

        Public Shared Property star_half_o As dbIconInfo
            Get
                Return _star_half_o
            End Get
            Set(value As dbIconInfo)
                _star_half_o = value
            End Set
        End Property

        Public Shared Property star_o As dbIconInfo
            Get
                Return _star_o
            End Get
            Set(value As dbIconInfo)
                _star_o = value
            End Set
        End Property

        Public Shared Property sticky_note As dbIconInfo
            Get
                Return _sticky_note
            End Get
            Set(value As dbIconInfo)
                _sticky_note = value
            End Set
        End Property

        Public Shared Property sticky_note_o As dbIconInfo
            Get
                Return _sticky_note_o
            End Get
            Set(value As dbIconInfo)
                _sticky_note_o = value
            End Set
        End Property

        Public Shared Property street_view As dbIconInfo
            Get
                Return _street_view
            End Get
            Set(value As dbIconInfo)
                _street_view = value
            End Set
        End Property

        Public Shared Property suitcase As dbIconInfo
            Get
                Return _suitcase
            End Get
            Set(value As dbIconInfo)
                _suitcase = value
            End Set
        End Property

        Public Shared Property sun_o As dbIconInfo
            Get
                Return _sun_o
            End Get
            Set(value As dbIconInfo)
                _sun_o = value
            End Set
        End Property

        Public Shared Property support As dbIconInfo
            Get
                Return _support
            End Get
            Set(value As dbIconInfo)
                _support = value
            End Set
        End Property

        Public Shared Property tablet As dbIconInfo
            Get
                Return _tablet
            End Get
            Set(value As dbIconInfo)
                _tablet = value
            End Set
        End Property

        Public Shared Property tachometer As dbIconInfo
            Get
                Return _tachometer
            End Get
            Set(value As dbIconInfo)
                _tachometer = value
            End Set
        End Property

        Public Shared Property tag As dbIconInfo
            Get
                Return _tag
            End Get
            Set(value As dbIconInfo)
                _tag = value
            End Set
        End Property

        ''' <summary>
        ''' tag and tags differ only by the final s, yet they are separate entries, and the same is
        ''' true of user and users further down. A typo between them compiles without complaint and
        ''' quietly reads the other value.
        ''' </summary>
        Public Shared Property tags As dbIconInfo
            Get
                Return _tags
            End Get
            Set(value As dbIconInfo)
                _tags = value
            End Set
        End Property

        Public Shared Property tasks As dbIconInfo
            Get
                Return _tasks
            End Get
            Set(value As dbIconInfo)
                _tasks = value
            End Set
        End Property

        Public Shared Property taxi As dbIconInfo
            Get
                Return _taxi
            End Get
            Set(value As dbIconInfo)
                _taxi = value
            End Set
        End Property

        ''' <summary>
        ''' television and tv are separate members with separate fields, as are times and
        ''' times_rectangle. Giving both of a pair the same value takes two assignments.
        ''' </summary>
        Public Shared Property television As dbIconInfo
            Get
                Return _television
            End Get
            Set(value As dbIconInfo)
                _television = value
            End Set
        End Property

        Public Shared Property terminal As dbIconInfo
            Get
                Return _terminal
            End Get
            Set(value As dbIconInfo)
                _terminal = value
            End Set
        End Property

        Public Shared Property thermometer As dbIconInfo
            Get
                Return _thermometer
            End Get
            Set(value As dbIconInfo)
                _thermometer = value
            End Set
        End Property

        ''' <summary>
        ''' The digit in thermometer_0 through thermometer_4 is part of each member's name, not an
        ''' index, and there is no array or indexer here. Code holding a number must map it by hand,
        ''' for example Select Case n with Case 3 returning dbIcons.Web.thermometer_3. A number
        ''' outside 0 to 4 has no matching entry and needs its own branch.
        ''' </summary>
        Public Shared Property thermometer_0 As dbIconInfo
            Get
                Return _thermometer_0
            End Get
            Set(value As dbIconInfo)
                _thermometer_0 = value
            End Set
        End Property

        Public Shared Property thermometer_1 As dbIconInfo
            Get
                Return _thermometer_1
            End Get
            Set(value As dbIconInfo)
                _thermometer_1 = value
            End Set
        End Property

        Public Shared Property thermometer_2 As dbIconInfo
            Get
                Return _thermometer_2
            End Get
            Set(value As dbIconInfo)
                _thermometer_2 = value
            End Set
        End Property

        Public Shared Property thermometer_3 As dbIconInfo
            Get
                Return _thermometer_3
            End Get
            Set(value As dbIconInfo)
                _thermometer_3 = value
            End Set
        End Property

        ''' <summary>
        ''' thermometer_4 is followed by thermometer_empty, thermometer_full, thermometer_half and
        ''' others. No code here ties those names to the numbered ones, so keeping them in step
        ''' after a change means assigning each of them.
        ''' </summary>
        Public Shared Property thermometer_4 As dbIconInfo
            Get
                Return _thermometer_4
            End Get
            Set(value As dbIconInfo)
                _thermometer_4 = value
            End Set
        End Property

        Public Shared Property thermometer_empty As dbIconInfo
            Get
                Return _thermometer_empty
            End Get
            Set(value As dbIconInfo)
                _thermometer_empty = value
            End Set
        End Property

        Public Shared Property thermometer_full As dbIconInfo
            Get
                Return _thermometer_full
            End Get
            Set(value As dbIconInfo)
                _thermometer_full = value
            End Set
        End Property

        Public Shared Property thermometer_half As dbIconInfo
            Get
                Return _thermometer_half
            End Get
            Set(value As dbIconInfo)
                _thermometer_half = value
            End Set
        End Property

        Public Shared Property thermometer_quarter As dbIconInfo
            Get
                Return _thermometer_quarter
            End Get
            Set(value As dbIconInfo)
                _thermometer_quarter = value
            End Set
        End Property

        Public Shared Property thermometer_three_quarters As dbIconInfo
            Get
                Return _thermometer_three_quarters
            End Get
            Set(value As dbIconInfo)
                _thermometer_three_quarters = value
            End Set
        End Property

        Public Shared Property thumb_tack As dbIconInfo
            Get
                Return _thumb_tack
            End Get
            Set(value As dbIconInfo)
                _thumb_tack = value
            End Set
        End Property

        ''' <summary>
        ''' thumbs_down, thumbs_o_down, thumbs_o_up and thumbs_up are ordered by the letter after
        ''' thumbs_. o sorts before u, so the two thumbs_o entries sit between thumbs_down and
        ''' thumbs_up.
        ''' </summary>
        Public Shared Property thumbs_down As dbIconInfo
            Get
                Return _thumbs_down
            End Get
            Set(value As dbIconInfo)
                _thumbs_down = value
            End Set
        End Property

        Public Shared Property thumbs_o_down As dbIconInfo
            Get
                Return _thumbs_o_down
            End Get
            Set(value As dbIconInfo)
                _thumbs_o_down = value
            End Set
        End Property

        Public Shared Property thumbs_o_up As dbIconInfo
            Get
                Return _thumbs_o_up
            End Get
            Set(value As dbIconInfo)
                _thumbs_o_up = value
            End Set
        End Property

        Public Shared Property thumbs_up As dbIconInfo
            Get
                Return _thumbs_up
            End Get
            Set(value As dbIconInfo)
                _thumbs_up = value
            End Set
        End Property

        Public Shared Property ticket As dbIconInfo
            Get
                Return _ticket
            End Get
            Set(value As dbIconInfo)
                _ticket = value
            End Set
        End Property

        ''' <summary>
        ''' times, times_circle, times_circle_o, times_rectangle and times_rectangle_o are five
        ''' entries. times is only a member name of type dbIconInfo and has no link to date or time
        ''' types.
        ''' </summary>
        Public Shared Property times As dbIconInfo
            Get
                Return _times
            End Get
            Set(value As dbIconInfo)
                _times = value
            End Set
        End Property

        Public Shared Property times_circle As dbIconInfo
            Get
                Return _times_circle
            End Get
            Set(value As dbIconInfo)
                _times_circle = value
            End Set
        End Property

        Public Shared Property times_circle_o As dbIconInfo
            Get
                Return _times_circle_o
            End Get
            Set(value As dbIconInfo)
                _times_circle_o = value
            End Set
        End Property

        Public Shared Property times_rectangle As dbIconInfo
            Get
                Return _times_rectangle
            End Get
            Set(value As dbIconInfo)
                _times_rectangle = value
            End Set
        End Property

        Public Shared Property times_rectangle_o As dbIconInfo
            Get
                Return _times_rectangle_o
            End Get
            Set(value As dbIconInfo)
                _times_rectangle_o = value
            End Set
        End Property

        Public Shared Property tint As dbIconInfo
            Get
                Return _tint
            End Get
            Set(value As dbIconInfo)
                _tint = value
            End Set
        End Property

        Public Shared Property toggle_down As dbIconInfo
            Get
                Return _toggle_down
            End Get
            Set(value As dbIconInfo)
                _toggle_down = value
            End Set
        End Property

        Public Shared Property toggle_left As dbIconInfo
            Get
                Return _toggle_left
            End Get
            Set(value As dbIconInfo)
                _toggle_left = value
            End Set
        End Property

        ''' <summary>
        ''' A caller that shows toggle_on or toggle_off from a Boolean can pick with If(flag,
        ''' dbIcons.Web.toggle_on, dbIcons.Web.toggle_off). The If operator evaluates only the
        ''' chosen branch, so the property not picked is never read.
        ''' </summary>
        Public Shared Property toggle_off As dbIconInfo
            Get
                Return _toggle_off
            End Get
            Set(value As dbIconInfo)
                _toggle_off = value
            End Set
        End Property

        Public Shared Property toggle_on As dbIconInfo
            Get
                Return _toggle_on
            End Get
            Set(value As dbIconInfo)
                _toggle_on = value
            End Set
        End Property

        Public Shared Property toggle_right As dbIconInfo
            Get
                Return _toggle_right
            End Get
            Set(value As dbIconInfo)
                _toggle_right = value
            End Set
        End Property

        Public Shared Property toggle_up As dbIconInfo
            Get
                Return _toggle_up
            End Get
            Set(value As dbIconInfo)
                _toggle_up = value
            End Set
        End Property

        Public Shared Property trademark As dbIconInfo
            Get
                Return _trademark
            End Get
            Set(value As dbIconInfo)
                _trademark = value
            End Set
        End Property

        ''' <summary>
        ''' trademark precedes trash because d comes before s at the fourth letter. trash and
        ''' trash_o come ahead of tree because a (97) comes before e (101) at the third letter.
        ''' </summary>
        Public Shared Property trash As dbIconInfo
            Get
                Return _trash
            End Get
            Set(value As dbIconInfo)
                _trash = value
            End Set
        End Property

        Public Shared Property trash_o As dbIconInfo
            Get
                Return _trash_o
            End Get
            Set(value As dbIconInfo)
                _trash_o = value
            End Set
        End Property

        Public Shared Property tree As dbIconInfo
            Get
                Return _tree
            End Get
            Set(value As dbIconInfo)
                _tree = value
            End Set
        End Property

        Public Shared Property trophy As dbIconInfo
            Get
                Return _trophy
            End Get
            Set(value As dbIconInfo)
                _trophy = value
            End Set
        End Property

        Public Shared Property truck As dbIconInfo
            Get
                Return _truck
            End Get
            Set(value As dbIconInfo)
                _truck = value
            End Set
        End Property

        Public Shared Property tty As dbIconInfo
            Get
                Return _tty
            End Get
            Set(value As dbIconInfo)
                _tty = value
            End Set
        End Property

        Public Shared Property tv As dbIconInfo
            Get
                Return _tv
            End Get
            Set(value As dbIconInfo)
                _tv = value
            End Set
        End Property

        Public Shared Property umbrella As dbIconInfo
            Get
                Return _umbrella
            End Get
            Set(value As dbIconInfo)
                _umbrella = value
            End Set
        End Property

        ''' <summary>
        ''' universal_access sorts before university. The first eight letters, universi and
        ''' universa, differ only at the eighth, where a comes before i.
        ''' </summary>
        Public Shared Property universal_access As dbIconInfo
            Get
                Return _universal_access
            End Get
            Set(value As dbIconInfo)
                _universal_access = value
            End Set
        End Property

        Public Shared Property university As dbIconInfo
            Get
                Return _university
            End Get
            Set(value As dbIconInfo)
                _university = value
            End Set
        End Property

        Public Shared Property unlock As dbIconInfo
            Get
                Return _unlock
            End Get
            Set(value As dbIconInfo)
                _unlock = value
            End Set
        End Property

        Public Shared Property unlock_alt As dbIconInfo
            Get
                Return _unlock_alt
            End Get
            Set(value As dbIconInfo)
                _unlock_alt = value
            End Set
        End Property

        ''' <summary>
        ''' unsorted is its own entry and shares nothing with the sort entries above it. Its place
        ''' comes from the letter after un: l before s puts it after unlock_alt, and n before p puts
        ''' it before upload.
        ''' </summary>
        Public Shared Property unsorted As dbIconInfo
            Get
                Return _unsorted
            End Get
            Set(value As dbIconInfo)
                _unsorted = value
            End Set
        End Property

        Public Shared Property upload As dbIconInfo
            Get
                Return _upload
            End Get
            Set(value As dbIconInfo)
                _upload = value
            End Set
        End Property

        ''' <summary>
        ''' user_circle, user_circle_o, user_o, user_plus, user_secret and user_times all come
        ''' before users, because the underscore after user sorts before s.
        ''' </summary>
        Public Shared Property user As dbIconInfo
            Get
                Return _user
            End Get
            Set(value As dbIconInfo)
                _user = value
            End Set
        End Property

        Public Shared Property user_circle As dbIconInfo
            Get
                Return _user_circle
            End Get
            Set(value As dbIconInfo)
                _user_circle = value
            End Set
        End Property

        Public Shared Property user_circle_o As dbIconInfo
            Get
                Return _user_circle_o
            End Get
            Set(value As dbIconInfo)
                _user_circle_o = value
            End Set
        End Property

        Public Shared Property user_o As dbIconInfo
            Get
                Return _user_o
            End Get
            Set(value As dbIconInfo)
                _user_o = value
            End Set
        End Property

        Public Shared Property user_plus As dbIconInfo
            Get
                Return _user_plus
            End Get
            Set(value As dbIconInfo)
                _user_plus = value
            End Set
        End Property

        Public Shared Property user_secret As dbIconInfo
            Get
                Return _user_secret
            End Get
            Set(value As dbIconInfo)
                _user_secret = value
            End Set
        End Property

        Public Shared Property user_times As dbIconInfo
            Get
                Return _user_times
            End Get
            Set(value As dbIconInfo)
                _user_times = value
            End Set
        End Property

        ''' <summary>
        ''' Reading users returns only its own stored value. It never combines, counts or lists the
        ''' user entries above it.
        ''' </summary>
        Public Shared Property users As dbIconInfo
            Get
                Return _users
            End Get
            Set(value As dbIconInfo)
                _users = value
            End Set
        End Property

        Public Shared Property vcard As dbIconInfo
            Get
                Return _vcard
            End Get
            Set(value As dbIconInfo)
                _vcard = value
            End Set
        End Property

        Public Shared Property vcard_o As dbIconInfo
            Get
                Return _vcard_o
            End Get
            Set(value As dbIconInfo)
                _vcard_o = value
            End Set
        End Property

        Public Shared Property video_camera As dbIconInfo
            Get
                Return _video_camera
            End Get
            Set(value As dbIconInfo)
                _video_camera = value
            End Set
        End Property

        Public Shared Property volume_control_phone As dbIconInfo
            Get
                Return _volume_control_phone
            End Get
            Set(value As dbIconInfo)
                _volume_control_phone = value
            End Set
        End Property

        ''' <summary>
        ''' volume_control_phone, volume_down, volume_off and volume_up are four separate entries.
        ''' Assigning one leaves the others as they were, and a caller must read the one it needs by
        ''' its exact name.
        ''' </summary>
        Public Shared Property volume_down As dbIconInfo
            Get
                Return _volume_down
            End Get
            Set(value As dbIconInfo)
                _volume_down = value
            End Set
        End Property

        Public Shared Property volume_off As dbIconInfo
            Get
                Return _volume_off
            End Get
            Set(value As dbIconInfo)
                _volume_off = value
            End Set
        End Property

        Public Shared Property volume_up As dbIconInfo
            Get
                Return _volume_up
            End Get
            Set(value As dbIconInfo)
                _volume_up = value
            End Set
        End Property

        ''' <summary>
        ''' warning is the last entry before the two partial class blocks close. A new entry whose
        ''' name sorts after warning goes below this property to keep the ordinal layout.
        ''' </summary>
        Public Shared Property warning As dbIconInfo
            Get
                Return _warning
            End Get
            Set(value As dbIconInfo)
                ' The setter is a plain assignment. Setting warning to the value just read from it
                ' changes nothing a reader can observe, and setting it twice in a row keeps only
                ' the second value.
                _warning = value
            End Set
        End Property

    End Class
End Class
' ReSharper restore InconsistentNaming
