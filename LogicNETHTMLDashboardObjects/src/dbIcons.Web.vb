Partial Public Class dbIcons
    Partial Public Class Web
        ''' <summary>
        ''' Runs once per application domain, before the first read or write of any shared member of
        ''' Web, so every property below already holds an entry the first time a page asks for it.
        ''' Each line builds its own dbIconInfo from a string made of the base class "fa" and one
        ''' icon class, separated by a space. Font Awesome draws an icon only when the element
        ''' carries both classes.
        ''' </summary>
        Shared Sub New()
            ' A new icon needs a line here and a matching property below. A property with no line
            ' here keeps the default value of its shared field, so it reads Nothing.
            address_book = New dbIconInfo("fa fa-address-book")
            ' The assignment goes through the address_book_o property setter defined further down,
            ' not straight to the field, so any logic later added to a setter also runs once here
            ' during type initialization.
            address_book_o = New dbIconInfo("fa fa-address-book-o")
            ' The property name is the icon class without its leading "fa-", with each remaining
            ' hyphen turned into an underscore. For example, "fa-address-card" becomes
            ' address_card, and "fa-address-card-o" becomes address_card_o.
            address_card = New dbIconInfo("fa fa-address-card")
            address_card_o = New dbIconInfo("fa fa-address-card-o")
            ' If any dbIconInfo construction in this block throws, the whole shared constructor
            ' fails. From then on, every access to any shared member of Web raises a
            ' TypeInitializationException for the rest of the application domain's life.
            adjust = New dbIconInfo("fa fa-adjust")
            anchor = New dbIconInfo("fa fa-anchor")
            archive = New dbIconInfo("fa fa-archive")
            area_chart = New dbIconInfo("fa fa-area-chart")
            ' VB identifiers are not case-sensitive, so a new icon property must differ from every
            ' existing one ignoring case. A property named Arrows could not sit beside arrows.
            arrows = New dbIconInfo("fa fa-arrows")
            arrows_h = New dbIconInfo("fa fa-arrows-h")
            arrows_v = New dbIconInfo("fa fa-arrows-v")
            ' Each assignment stands alone, so the order of these lines carries no meaning.
            ' Placing american_sign_language_interpreting after arrows_v changes nothing.
            american_sign_language_interpreting = New dbIconInfo("fa fa-american-sign-language-interpreting")
            ' The full class string is passed as one argument. Writing
            ' "fa-assistive-listening-systems" without the leading "fa " would give an element
            ' only the icon class, and the existing note says both classes are needed for the icon
            ' to draw.
            assistive_listening_systems = New dbIconInfo("fa fa-assistive-listening-systems")
            asterisk = New dbIconInfo("fa fa-asterisk")
            at = New dbIconInfo("fa fa-at")
            audio_description = New dbIconInfo("fa fa-audio-description")
            ' automobile and car get separate instances with their own strings, as do cab and
            ' taxi. Replacing one of a pair through its setter leaves the other as it was.
            automobile = New dbIconInfo("fa fa-automobile")
            balance_scale = New dbIconInfo("fa fa-balance-scale")
            ban = New dbIconInfo("fa fa-ban")
            bank = New dbIconInfo("fa fa-bank")
            bar_chart = New dbIconInfo("fa fa-bar-chart")
            bar_chart_o = New dbIconInfo("fa fa-bar-chart-o")
            barcode = New dbIconInfo("fa fa-barcode")
            bars = New dbIconInfo("fa fa-bars")
            bath = New dbIconInfo("fa fa-bath")
            ' battery, battery_full and battery_4 are three separate entries built from three
            ' different strings. Code that uses one of them gets exactly that class string.
            battery = New dbIconInfo("fa fa-battery")
            ' Numbered names keep their digit after an underscore, as "fa-battery-0" becomes
            ' battery_0. Here each digit follows a word prefix, which keeps the name a legal VB
            ' identifier.
            battery_0 = New dbIconInfo("fa fa-battery-0")
            battery_1 = New dbIconInfo("fa fa-battery-1")
            battery_2 = New dbIconInfo("fa fa-battery-2")
            battery_3 = New dbIconInfo("fa fa-battery-3")
            battery_4 = New dbIconInfo("fa fa-battery-4")
            battery_empty = New dbIconInfo("fa fa-battery-empty")
            battery_full = New dbIconInfo("fa fa-battery-full")
            battery_half = New dbIconInfo("fa fa-battery-half")
            battery_quarter = New dbIconInfo("fa fa-battery-quarter")
            battery_three_quarters = New dbIconInfo("fa fa-battery-three-quarters")
            bed = New dbIconInfo("fa fa-bed")
            beer = New dbIconInfo("fa fa-beer")
            bell = New dbIconInfo("fa fa-bell")
            bell_o = New dbIconInfo("fa fa-bell-o")
            bell_slash = New dbIconInfo("fa fa-bell-slash")
            bell_slash_o = New dbIconInfo("fa fa-bell-slash-o")
            bicycle = New dbIconInfo("fa fa-bicycle")
            binoculars = New dbIconInfo("fa fa-binoculars")
            birthday_cake = New dbIconInfo("fa fa-birthday-cake")
            blind = New dbIconInfo("fa fa-blind")
            bluetooth = New dbIconInfo("fa fa-bluetooth")
            bluetooth_b = New dbIconInfo("fa fa-bluetooth-b")
            bolt = New dbIconInfo("fa fa-bolt")
            bomb = New dbIconInfo("fa fa-bomb")
            book = New dbIconInfo("fa fa-book")
            bookmark = New dbIconInfo("fa fa-bookmark")
            bookmark_o = New dbIconInfo("fa fa-bookmark-o")
            braille = New dbIconInfo("fa fa-braille")
            briefcase = New dbIconInfo("fa fa-briefcase")
            bug = New dbIconInfo("fa fa-bug")
            building = New dbIconInfo("fa fa-building")
            building_o = New dbIconInfo("fa fa-building-o")
            bullhorn = New dbIconInfo("fa fa-bullhorn")
            bullseye = New dbIconInfo("fa fa-bullseye")
            bus = New dbIconInfo("fa fa-bus")
            ' cab is assigned here, and its partner taxi is assigned in the t section. Keeping
            ' both in alphabetical position means neither one is found next to the other.
            cab = New dbIconInfo("fa fa-cab")
            calculator = New dbIconInfo("fa fa-calculator")
            calendar = New dbIconInfo("fa fa-calendar")
            calendar_check_o = New dbIconInfo("fa fa-calendar-check-o")
            calendar_minus_o = New dbIconInfo("fa fa-calendar-minus-o")
            calendar_o = New dbIconInfo("fa fa-calendar-o")
            calendar_plus_o = New dbIconInfo("fa fa-calendar-plus-o")
            calendar_times_o = New dbIconInfo("fa fa-calendar-times-o")
            camera = New dbIconInfo("fa fa-camera")
            camera_retro = New dbIconInfo("fa fa-camera-retro")
            car = New dbIconInfo("fa fa-car")
            caret_square_o_down = New dbIconInfo("fa fa-caret-square-o-down")
            caret_square_o_left = New dbIconInfo("fa fa-caret-square-o-left")
            caret_square_o_right = New dbIconInfo("fa fa-caret-square-o-right")
            caret_square_o_up = New dbIconInfo("fa fa-caret-square-o-up")
            cart_arrow_down = New dbIconInfo("fa fa-cart-arrow-down")
            cart_plus = New dbIconInfo("fa fa-cart-plus")
            cc = New dbIconInfo("fa fa-cc")
            certificate = New dbIconInfo("fa fa-certificate")
            check = New dbIconInfo("fa fa-check")
            check_circle = New dbIconInfo("fa fa-check-circle")
            check_circle_o = New dbIconInfo("fa fa-check-circle-o")
            check_square = New dbIconInfo("fa fa-check-square")
            check_square_o = New dbIconInfo("fa fa-check-square-o")
            child = New dbIconInfo("fa fa-child")
            circle = New dbIconInfo("fa fa-circle")
            circle_o = New dbIconInfo("fa fa-circle-o")
            circle_o_notch = New dbIconInfo("fa fa-circle-o-notch")
            circle_thin = New dbIconInfo("fa fa-circle-thin")
            clock_o = New dbIconInfo("fa fa-clock-o")
            clone = New dbIconInfo("fa fa-clone")
            ' close, remove and times each hold their own instance. Replacing close through its
            ' setter changes what close returns and nothing else.
            close = New dbIconInfo("fa fa-close")
            cloud = New dbIconInfo("fa fa-cloud")
            cloud_download = New dbIconInfo("fa fa-cloud-download")
            cloud_upload = New dbIconInfo("fa fa-cloud-upload")
            code = New dbIconInfo("fa fa-code")
            code_fork = New dbIconInfo("fa fa-code-fork")
            coffee = New dbIconInfo("fa fa-coffee")
            cog = New dbIconInfo("fa fa-cog")
            cogs = New dbIconInfo("fa fa-cogs")
            comment = New dbIconInfo("fa fa-comment")
            comment_o = New dbIconInfo("fa fa-comment-o")
            commenting = New dbIconInfo("fa fa-commenting")
            commenting_o = New dbIconInfo("fa fa-commenting-o")
            comments = New dbIconInfo("fa fa-comments")
            comments_o = New dbIconInfo("fa fa-comments-o")
            compass = New dbIconInfo("fa fa-compass")
            copyright = New dbIconInfo("fa fa-copyright")
            creative_commons = New dbIconInfo("fa fa-creative-commons")
            credit_card = New dbIconInfo("fa fa-credit-card")
            credit_card_alt = New dbIconInfo("fa fa-credit-card-alt")
            crop = New dbIconInfo("fa fa-crop")
            crosshairs = New dbIconInfo("fa fa-crosshairs")
            cube = New dbIconInfo("fa fa-cube")
            cubes = New dbIconInfo("fa fa-cubes")
            cutlery = New dbIconInfo("fa fa-cutlery")
            ' dashboard and tachometer are built from different strings. Pages that should show
            ' the same icon must read the same property, not one each.
            dashboard = New dbIconInfo("fa fa-dashboard")
            database = New dbIconInfo("fa fa-database")
            deaf = New dbIconInfo("fa fa-deaf")
            deafness = New dbIconInfo("fa fa-deafness")
            desktop = New dbIconInfo("fa fa-desktop")
            diamond = New dbIconInfo("fa fa-diamond")
            dot_circle_o = New dbIconInfo("fa fa-dot-circle-o")
            download = New dbIconInfo("fa fa-download")
            drivers_license = New dbIconInfo("fa fa-drivers-license")
            drivers_license_o = New dbIconInfo("fa fa-drivers-license-o")
            ' edit is set from "fa fa-edit", independently of pencil_square_o. The two properties
            ' never share an instance.
            edit = New dbIconInfo("fa fa-edit")
            ellipsis_h = New dbIconInfo("fa fa-ellipsis-h")
            ellipsis_v = New dbIconInfo("fa fa-ellipsis-v")
            envelope = New dbIconInfo("fa fa-envelope")
            envelope_o = New dbIconInfo("fa fa-envelope-o")
            envelope_open = New dbIconInfo("fa fa-envelope-open")
            envelope_open_o = New dbIconInfo("fa fa-envelope-open-o")
            envelope_square = New dbIconInfo("fa fa-envelope-square")
            eraser = New dbIconInfo("fa fa-eraser")
            exchange = New dbIconInfo("fa fa-exchange")
            exclamation = New dbIconInfo("fa fa-exclamation")
            exclamation_circle = New dbIconInfo("fa fa-exclamation-circle")
            exclamation_triangle = New dbIconInfo("fa fa-exclamation-triangle")
            external_link = New dbIconInfo("fa fa-external-link")
            external_link_square = New dbIconInfo("fa fa-external-link-square")
            eye = New dbIconInfo("fa fa-eye")
            eye_slash = New dbIconInfo("fa fa-eye-slash")
            eyedropper = New dbIconInfo("fa fa-eyedropper")
            fax = New dbIconInfo("fa fa-fax")
            ' feed and rss are two entries with different class strings. A page that swaps one at
            ' run time leaves the other at its initial value.
            feed = New dbIconInfo("fa fa-feed")
            female = New dbIconInfo("fa fa-female")
            fighter_jet = New dbIconInfo("fa fa-fighter-jet")
            file_archive_o = New dbIconInfo("fa fa-file-archive-o")
            file_audio_o = New dbIconInfo("fa fa-file-audio-o")
            file_code_o = New dbIconInfo("fa fa-file-code-o")
            file_excel_o = New dbIconInfo("fa fa-file-excel-o")
            file_image_o = New dbIconInfo("fa fa-file-image-o")
            file_movie_o = New dbIconInfo("fa fa-file-movie-o")
            file_pdf_o = New dbIconInfo("fa fa-file-pdf-o")
            file_photo_o = New dbIconInfo("fa fa-file-photo-o")
            file_picture_o = New dbIconInfo("fa fa-file-picture-o")
            file_powerpoint_o = New dbIconInfo("fa fa-file-powerpoint-o")
            file_sound_o = New dbIconInfo("fa fa-file-sound-o")
            file_video_o = New dbIconInfo("fa fa-file-video-o")
            file_word_o = New dbIconInfo("fa fa-file-word-o")
            file_zip_o = New dbIconInfo("fa fa-file-zip-o")
            film = New dbIconInfo("fa fa-film")
            ' Inside Web, an unqualified filter names this shared property. Members of the
            ' enclosing class are found before any same-named function brought in through an
            ' import.
            filter = New dbIconInfo("fa fa-filter")
            fire = New dbIconInfo("fa fa-fire")
            fire_extinguisher = New dbIconInfo("fa fa-fire-extinguisher")
            flag = New dbIconInfo("fa fa-flag")
            flag_checkered = New dbIconInfo("fa fa-flag-checkered")
            flag_o = New dbIconInfo("fa fa-flag-o")
            ' flash and bolt are separate. Each has its own string and its own shared field.
            flash = New dbIconInfo("fa fa-flash")
            flask = New dbIconInfo("fa fa-flask")
            folder = New dbIconInfo("fa fa-folder")
            folder_o = New dbIconInfo("fa fa-folder-o")
            folder_open = New dbIconInfo("fa fa-folder-open")
            folder_open_o = New dbIconInfo("fa fa-folder-open-o")
            frown_o = New dbIconInfo("fa fa-frown-o")
            ' futbol_o and soccer_ball_o each get their own dbIconInfo. Changing one does not
            ' change what the other returns.
            futbol_o = New dbIconInfo("fa fa-futbol-o")
            gamepad = New dbIconInfo("fa fa-gamepad")
            gavel = New dbIconInfo("fa fa-gavel")
            ' gear and cog are separate entries in the same way. Changing one never changes the
            ' other.
            gear = New dbIconInfo("fa fa-gear")
            ' gears is separate from cogs in the same way gear is separate from cog.
            gears = New dbIconInfo("fa fa-gears")
            gift = New dbIconInfo("fa fa-gift")
            glass = New dbIconInfo("fa fa-glass")
            globe = New dbIconInfo("fa fa-globe")
            ' graduation_cap and mortar_board are independent entries, each built from its own
            ' string.
            graduation_cap = New dbIconInfo("fa fa-graduation-cap")
            hand_grab_o = New dbIconInfo("fa fa-hand-grab-o")
            hand_lizard_o = New dbIconInfo("fa fa-hand-lizard-o")
            hand_paper_o = New dbIconInfo("fa fa-hand-paper-o")
            hand_peace_o = New dbIconInfo("fa fa-hand-peace-o")
            hand_pointer_o = New dbIconInfo("fa fa-hand-pointer-o")
            hand_rock_o = New dbIconInfo("fa fa-hand-rock-o")
            hand_scissors_o = New dbIconInfo("fa fa-hand-scissors-o")
            hand_spock_o = New dbIconInfo("fa fa-hand-spock-o")
            hand_stop_o = New dbIconInfo("fa fa-hand-stop-o")
            handshake_o = New dbIconInfo("fa fa-handshake-o")
            hard_of_hearing = New dbIconInfo("fa fa-hard-of-hearing")
            hashtag = New dbIconInfo("fa fa-hashtag")
            hdd_o = New dbIconInfo("fa fa-hdd-o")
            headphones = New dbIconInfo("fa fa-headphones")
            heart = New dbIconInfo("fa fa-heart")
            heart_o = New dbIconInfo("fa fa-heart-o")
            heartbeat = New dbIconInfo("fa fa-heartbeat")
            history = New dbIconInfo("fa fa-history")
            home = New dbIconInfo("fa fa-home")
            ' hotel and bed each get their own entry. Assigning one does not touch the other.
            hotel = New dbIconInfo("fa fa-hotel")
            hourglass = New dbIconInfo("fa fa-hourglass")
            ' hourglass_1 to hourglass_3 follow the digit rule: "fa-hourglass-1" becomes
            ' hourglass_1.
            hourglass_1 = New dbIconInfo("fa fa-hourglass-1")
            hourglass_2 = New dbIconInfo("fa fa-hourglass-2")
            hourglass_3 = New dbIconInfo("fa fa-hourglass-3")
            hourglass_end = New dbIconInfo("fa fa-hourglass-end")
            hourglass_half = New dbIconInfo("fa fa-hourglass-half")
            hourglass_o = New dbIconInfo("fa fa-hourglass-o")
            hourglass_start = New dbIconInfo("fa fa-hourglass-start")
            i_cursor = New dbIconInfo("fa fa-i-cursor")
            id_badge = New dbIconInfo("fa fa-id-badge")
            id_card = New dbIconInfo("fa fa-id-card")
            id_card_o = New dbIconInfo("fa fa-id-card-o")
            ' image, photo and picture_o are three separate entries with three different strings.
            image = New dbIconInfo("fa fa-image")
            inbox = New dbIconInfo("fa fa-inbox")
            industry = New dbIconInfo("fa fa-industry")
            ' This info is a shared property of Web holding a dbIconInfo. It is unrelated to the
            ' info string property on dbObjectBase, which belongs to a different class.
            info = New dbIconInfo("fa fa-info")
            info_circle = New dbIconInfo("fa fa-info-circle")
            institution = New dbIconInfo("fa fa-institution")
            key = New dbIconInfo("fa fa-key")
            keyboard_o = New dbIconInfo("fa fa-keyboard-o")
            language = New dbIconInfo("fa fa-language")
            laptop = New dbIconInfo("fa fa-laptop")
            leaf = New dbIconInfo("fa fa-leaf")
            ' legal and gavel hold separate instances built from different strings.
            legal = New dbIconInfo("fa fa-legal")
            lemon_o = New dbIconInfo("fa fa-lemon-o")
            level_down = New dbIconInfo("fa fa-level-down")
            level_up = New dbIconInfo("fa fa-level-up")
            ' life_bouy, life_buoy, life_ring and life_saver are four independent entries, each
            ' built from its own string.
            life_bouy = New dbIconInfo("fa fa-life-bouy")
            life_buoy = New dbIconInfo("fa fa-life-buoy")
            life_ring = New dbIconInfo("fa fa-life-ring")
            life_saver = New dbIconInfo("fa fa-life-saver")
            lightbulb_o = New dbIconInfo("fa fa-lightbulb-o")
            line_chart = New dbIconInfo("fa fa-line-chart")
            location_arrow = New dbIconInfo("fa fa-location-arrow")
            lock = New dbIconInfo("fa fa-lock")
            low_vision = New dbIconInfo("fa fa-low-vision")
            magic = New dbIconInfo("fa fa-magic")
            magnet = New dbIconInfo("fa fa-magnet")
            ' mail_forward is its own entry, separate from share. The same holds for mail_reply
            ' and reply, and for mail_reply_all and reply_all.
            mail_forward = New dbIconInfo("fa fa-mail-forward")
            mail_reply = New dbIconInfo("fa fa-mail-reply")
            mail_reply_all = New dbIconInfo("fa fa-mail-reply-all")
            male = New dbIconInfo("fa fa-male")
            map = New dbIconInfo("fa fa-map")
            map_marker = New dbIconInfo("fa fa-map-marker")
            map_o = New dbIconInfo("fa fa-map-o")
            map_pin = New dbIconInfo("fa fa-map-pin")
            map_signs = New dbIconInfo("fa fa-map-signs")
            meh_o = New dbIconInfo("fa fa-meh-o")
            microchip = New dbIconInfo("fa fa-microchip")
            microphone = New dbIconInfo("fa fa-microphone")
            microphone_slash = New dbIconInfo("fa fa-microphone-slash")
            minus = New dbIconInfo("fa fa-minus")
            minus_circle = New dbIconInfo("fa fa-minus-circle")
            minus_square = New dbIconInfo("fa fa-minus-square")
            minus_square_o = New dbIconInfo("fa fa-minus-square-o")
            mobile = New dbIconInfo("fa fa-mobile")
            ' mobile_phone and mobile each get their own dbIconInfo.
            mobile_phone = New dbIconInfo("fa fa-mobile-phone")
            money = New dbIconInfo("fa fa-money")
            moon_o = New dbIconInfo("fa fa-moon-o")
            mortar_board = New dbIconInfo("fa fa-mortar-board")
            motorcycle = New dbIconInfo("fa fa-motorcycle")
            mouse_pointer = New dbIconInfo("fa fa-mouse-pointer")
            music = New dbIconInfo("fa fa-music")
            ' navicon, bars and reorder are three entries with three different strings.
            navicon = New dbIconInfo("fa fa-navicon")
            newspaper_o = New dbIconInfo("fa fa-newspaper-o")
            object_group = New dbIconInfo("fa fa-object-group")
            object_ungroup = New dbIconInfo("fa fa-object-ungroup")
            paint_brush = New dbIconInfo("fa fa-paint-brush")
            paper_plane = New dbIconInfo("fa fa-paper-plane")
            paper_plane_o = New dbIconInfo("fa fa-paper-plane-o")
            paw = New dbIconInfo("fa fa-paw")
            pencil = New dbIconInfo("fa fa-pencil")
            pencil_square = New dbIconInfo("fa fa-pencil-square")
            pencil_square_o = New dbIconInfo("fa fa-pencil-square-o")
            percent = New dbIconInfo("fa fa-percent")
            phone = New dbIconInfo("fa fa-phone")
            phone_square = New dbIconInfo("fa fa-phone-square")
            photo = New dbIconInfo("fa fa-photo")
            picture_o = New dbIconInfo("fa fa-picture-o")
            pie_chart = New dbIconInfo("fa fa-pie-chart")
            plane = New dbIconInfo("fa fa-plane")
            plug = New dbIconInfo("fa fa-plug")
            plus = New dbIconInfo("fa fa-plus")
            plus_circle = New dbIconInfo("fa fa-plus-circle")
            plus_square = New dbIconInfo("fa fa-plus-square")
            plus_square_o = New dbIconInfo("fa fa-plus-square-o")
            podcast = New dbIconInfo("fa fa-podcast")
            power_off = New dbIconInfo("fa fa-power-off")
            ' An unqualified print inside Web resolves to this shared property, for the same
            ' reason as filter.
            print = New dbIconInfo("fa fa-print")
            puzzle_piece = New dbIconInfo("fa fa-puzzle-piece")
            qrcode = New dbIconInfo("fa fa-qrcode")
            question = New dbIconInfo("fa fa-question")
            question_circle = New dbIconInfo("fa fa-question-circle")
            question_circle_o = New dbIconInfo("fa fa-question-circle-o")
            quote_left = New dbIconInfo("fa fa-quote-left")
            quote_right = New dbIconInfo("fa fa-quote-right")
            random = New dbIconInfo("fa fa-random")
            recycle = New dbIconInfo("fa fa-recycle")
            refresh = New dbIconInfo("fa fa-refresh")
            registered = New dbIconInfo("fa fa-registered")
            remove = New dbIconInfo("fa fa-remove")
            reorder = New dbIconInfo("fa fa-reorder")
            reply = New dbIconInfo("fa fa-reply")
            reply_all = New dbIconInfo("fa fa-reply-all")
            retweet = New dbIconInfo("fa fa-retweet")
            road = New dbIconInfo("fa fa-road")
            rocket = New dbIconInfo("fa fa-rocket")
            rss = New dbIconInfo("fa fa-rss")
            rss_square = New dbIconInfo("fa fa-rss-square")
            ' s15 follows the same naming rule as the rest: the property name equals the class
            ' text after "fa-".
            s15 = New dbIconInfo("fa fa-s15")
            search = New dbIconInfo("fa fa-search")
            search_minus = New dbIconInfo("fa fa-search-minus")
            search_plus = New dbIconInfo("fa fa-search-plus")
            ' send and paper_plane are separate, and so are send_o and paper_plane_o.
            send = New dbIconInfo("fa fa-send")
            send_o = New dbIconInfo("fa fa-send-o")
            server = New dbIconInfo("fa fa-server")
            share = New dbIconInfo("fa fa-share")
            share_alt = New dbIconInfo("fa fa-share-alt")
            share_alt_square = New dbIconInfo("fa fa-share-alt-square")
            share_square = New dbIconInfo("fa fa-share-square")
            share_square_o = New dbIconInfo("fa fa-share-square-o")
            shield = New dbIconInfo("fa fa-shield")
            ship = New dbIconInfo("fa fa-ship")
            shopping_bag = New dbIconInfo("fa fa-shopping-bag")
            shopping_basket = New dbIconInfo("fa fa-shopping-basket")
            shopping_cart = New dbIconInfo("fa fa-shopping-cart")
            shower = New dbIconInfo("fa fa-shower")
            sign_in = New dbIconInfo("fa fa-sign-in")
            sign_language = New dbIconInfo("fa fa-sign-language")
            sign_out = New dbIconInfo("fa fa-sign-out")
            signal = New dbIconInfo("fa fa-signal")
            signing = New dbIconInfo("fa fa-signing")
            sitemap = New dbIconInfo("fa fa-sitemap")
            sliders = New dbIconInfo("fa fa-sliders")
            smile_o = New dbIconInfo("fa fa-smile-o")
            snowflake_o = New dbIconInfo("fa fa-snowflake-o")
            soccer_ball_o = New dbIconInfo("fa fa-soccer-ball-o")
            ' This sort belongs to Web and holds a dbIconInfo. It is unrelated to the Sort string
            ' property on dbChartBase.
            sort = New dbIconInfo("fa fa-sort")
            sort_alpha_asc = New dbIconInfo("fa fa-sort-alpha-asc")
            sort_alpha_desc = New dbIconInfo("fa fa-sort-alpha-desc")
            sort_amount_asc = New dbIconInfo("fa fa-sort-amount-asc")
            sort_amount_desc = New dbIconInfo("fa fa-sort-amount-desc")
            sort_asc = New dbIconInfo("fa fa-sort-asc")
            sort_desc = New dbIconInfo("fa fa-sort-desc")
            ' sort_down and sort_desc are separate entries, and so are sort_up and sort_asc.
            sort_down = New dbIconInfo("fa fa-sort-down")
            sort_numeric_asc = New dbIconInfo("fa fa-sort-numeric-asc")
            sort_numeric_desc = New dbIconInfo("fa fa-sort-numeric-desc")
            sort_up = New dbIconInfo("fa fa-sort-up")
            space_shuttle = New dbIconInfo("fa fa-space-shuttle")
            spinner = New dbIconInfo("fa fa-spinner")
            spoon = New dbIconInfo("fa fa-spoon")
            square = New dbIconInfo("fa fa-square")
            square_o = New dbIconInfo("fa fa-square-o")
            star = New dbIconInfo("fa fa-star")
            star_half = New dbIconInfo("fa fa-star-half")
            ' star_half_empty, star_half_full and star_half_o are three distinct entries. Each
            ' keeps its own string.
            star_half_empty = New dbIconInfo("fa fa-star-half-empty")
            star_half_full = New dbIconInfo("fa fa-star-half-full")
            star_half_o = New dbIconInfo("fa fa-star-half-o")
            star_o = New dbIconInfo("fa fa-star-o")
            sticky_note = New dbIconInfo("fa fa-sticky-note")
            sticky_note_o = New dbIconInfo("fa fa-sticky-note-o")
            street_view = New dbIconInfo("fa fa-street-view")
            suitcase = New dbIconInfo("fa fa-suitcase")
            sun_o = New dbIconInfo("fa fa-sun-o")
            ' support has its own instance, separate from life_ring and the other life_ entries.
            support = New dbIconInfo("fa fa-support")
            tablet = New dbIconInfo("fa fa-tablet")
            tachometer = New dbIconInfo("fa fa-tachometer")
            tag = New dbIconInfo("fa fa-tag")
            tags = New dbIconInfo("fa fa-tags")
            tasks = New dbIconInfo("fa fa-tasks")
            taxi = New dbIconInfo("fa fa-taxi")
            ' television and tv are built from different strings. Replacing one leaves the other
            ' at its initial value.
            television = New dbIconInfo("fa fa-television")
            terminal = New dbIconInfo("fa fa-terminal")
            thermometer = New dbIconInfo("fa fa-thermometer")
            ' thermometer_0 to thermometer_4 use the same digit rule as battery_0 to battery_4.
            thermometer_0 = New dbIconInfo("fa fa-thermometer-0")
            thermometer_1 = New dbIconInfo("fa fa-thermometer-1")
            thermometer_2 = New dbIconInfo("fa fa-thermometer-2")
            thermometer_3 = New dbIconInfo("fa fa-thermometer-3")
            thermometer_4 = New dbIconInfo("fa fa-thermometer-4")
            thermometer_empty = New dbIconInfo("fa fa-thermometer-empty")
            thermometer_full = New dbIconInfo("fa fa-thermometer-full")
            thermometer_half = New dbIconInfo("fa fa-thermometer-half")
            thermometer_quarter = New dbIconInfo("fa fa-thermometer-quarter")
            thermometer_three_quarters = New dbIconInfo("fa fa-thermometer-three-quarters")
            thumb_tack = New dbIconInfo("fa fa-thumb-tack")
            thumbs_down = New dbIconInfo("fa fa-thumbs-down")
            thumbs_o_down = New dbIconInfo("fa fa-thumbs-o-down")
            thumbs_o_up = New dbIconInfo("fa fa-thumbs-o-up")
            thumbs_up = New dbIconInfo("fa fa-thumbs-up")
            ticket = New dbIconInfo("fa fa-ticket")
            times = New dbIconInfo("fa fa-times")
            times_circle = New dbIconInfo("fa fa-times-circle")
            times_circle_o = New dbIconInfo("fa fa-times-circle-o")
            ' times_rectangle and window_close are separate entries, even though both are built
            ' the same way.
            times_rectangle = New dbIconInfo("fa fa-times-rectangle")
            times_rectangle_o = New dbIconInfo("fa fa-times-rectangle-o")
            tint = New dbIconInfo("fa fa-tint")
            ' toggle_down, toggle_left, toggle_right and toggle_up are independent of the
            ' caret_square_o_ entries.
            toggle_down = New dbIconInfo("fa fa-toggle-down")
            toggle_left = New dbIconInfo("fa fa-toggle-left")
            toggle_off = New dbIconInfo("fa fa-toggle-off")
            toggle_on = New dbIconInfo("fa fa-toggle-on")
            toggle_right = New dbIconInfo("fa fa-toggle-right")
            toggle_up = New dbIconInfo("fa fa-toggle-up")
            trademark = New dbIconInfo("fa fa-trademark")
            trash = New dbIconInfo("fa fa-trash")
            trash_o = New dbIconInfo("fa fa-trash-o")
            tree = New dbIconInfo("fa fa-tree")
            trophy = New dbIconInfo("fa fa-trophy")
            truck = New dbIconInfo("fa fa-truck")
            tty = New dbIconInfo("fa fa-tty")
            ' tv is the partner of television assigned above. The two are kept in alphabetical
            ' order, not together.
            tv = New dbIconInfo("fa fa-tv")
            umbrella = New dbIconInfo("fa fa-umbrella")
            universal_access = New dbIconInfo("fa fa-universal-access")
            university = New dbIconInfo("fa fa-university")
            unlock = New dbIconInfo("fa fa-unlock")
            unlock_alt = New dbIconInfo("fa fa-unlock-alt")
            unsorted = New dbIconInfo("fa fa-unsorted")
            upload = New dbIconInfo("fa fa-upload")
            user = New dbIconInfo("fa fa-user")
            user_circle = New dbIconInfo("fa fa-user-circle")
            user_circle_o = New dbIconInfo("fa fa-user-circle-o")
            user_o = New dbIconInfo("fa fa-user-o")
            user_plus = New dbIconInfo("fa fa-user-plus")
            user_secret = New dbIconInfo("fa fa-user-secret")
            user_times = New dbIconInfo("fa fa-user-times")
            users = New dbIconInfo("fa fa-users")
            ' vcard and vcard_o are separate from address_card and address_card_o.
            vcard = New dbIconInfo("fa fa-vcard")
            vcard_o = New dbIconInfo("fa fa-vcard-o")
            video_camera = New dbIconInfo("fa fa-video-camera")
            volume_control_phone = New dbIconInfo("fa fa-volume-control-phone")
            volume_down = New dbIconInfo("fa fa-volume-down")
            volume_off = New dbIconInfo("fa fa-volume-off")
            volume_up = New dbIconInfo("fa fa-volume-up")
            ' warning and exclamation_triangle each hold their own instance.
            warning = New dbIconInfo("fa fa-warning")
            ' wheelchair through wrench are auto-implemented shared properties declared in the
            ' other part of this partial class, in dbChartBase.vb. These assignments go through
            ' those properties, which have no get or set body to extend.
            wheelchair = New dbIconInfo("fa fa-wheelchair")
            wheelchair_alt = New dbIconInfo("fa fa-wheelchair-alt")
            wifi = New dbIconInfo("fa fa-wifi")
            window_close = New dbIconInfo("fa fa-window-close")
            window_close_o = New dbIconInfo("fa fa-window-close-o")
            window_maximize = New dbIconInfo("fa fa-window-maximize")
            window_minimize = New dbIconInfo("fa fa-window-minimize")
            window_restore = New dbIconInfo("fa fa-window-restore")
            ' This is the last assignment. Under the runtime's type-initialization rules, another
            ' thread that touches Web while this block runs waits until the block has finished.
            wrench = New dbIconInfo("fa fa-wrench")
        End Sub

        ''' <summary>
        ''' Starts as the entry built from "fa fa-address-book". Every property in this class
        ''' follows the same pattern: a plain get and set over one shared field.
        ''' </summary>
        Public Shared Property address_book As dbIconInfo
            Get
                ' Nothing is created lazily here. The getter returns whatever the constructor or
                ' the last setter stored.
                Return _address_book
            End Get
            Set(ByVal value As dbIconInfo)
                ' The value is stored as given, with no check. Storing Nothing makes every later
                ' read return Nothing until something assigns a new entry.
                _address_book = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-address-book-o". It is independent of
        ''' address_book, so replacing one leaves the other untouched.
        ''' </summary>
        Public Shared Property address_book_o As dbIconInfo
            Get
                ' Returns the shared field as it stands. Its first value comes from the assignment
                ' in the shared constructor, which went through the setter below.
                Return _address_book_o
            End Get
            Set(ByVal value As dbIconInfo)
                ' This setter also runs once during type initialization, when the shared
                ' constructor assigns address_book_o.
                _address_book_o = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-address-card". Same pass-through get and set as
        ''' address_book.
        ''' </summary>
        Public Shared Property address_card As dbIconInfo
            Get
                ' The field is shared, so the value returned is the same for all pages and
                ' requests in the application domain.
                Return _address_card
            End Get
            Set(ByVal value As dbIconInfo)
                ' A change stored here is seen by every later reader in the application domain,
                ' not only by the code that made it.
                _address_card = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-address-card-o". Kept apart from address_card, so
        ''' each can be replaced on its own.
        ''' </summary>
        Public Shared Property address_card_o As dbIconInfo
            Get
                ' No fallback to address_card is attempted. If this field holds Nothing, Nothing
                ' is returned.
                Return _address_card_o
            End Get
            Set(ByVal value As dbIconInfo)
                ' Assigning address_card_o never touches _address_card. Each property writes only
                ' its own field.
                _address_card_o = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-adjust". Writable at run time like the rest, with
        ''' no check on the value.
        ''' </summary>
        Public Shared Property adjust As dbIconInfo
            Get
                ' Reads only _adjust, with no lazy creation. If the shared constructor had not
                ' assigned adjust, this would return Nothing.
                Return _adjust
            End Get
            Set(ByVal value As dbIconInfo)
                ' Stores the value in the one shared slot for adjust. Whatever was there before is
                ' no longer reachable through this property.
                _adjust = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-anchor". Same pass-through get and set as
        ''' address_book.
        ''' </summary>
        Public Shared Property anchor As dbIconInfo
            Get
                ' Returns the shared _anchor value as last stored.
                Return _anchor
            End Get
            Set(ByVal value As dbIconInfo)
                ' Runs first from the shared constructor and then on each later assignment to
                ' anchor.
                _anchor = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-archive". Same pass-through get and set as
        ''' address_book.
        ''' </summary>
        Public Shared Property archive As dbIconInfo
            Get
                ' Returns whatever the shared field holds, with no copy or check made here.
                Return _archive
            End Get
            Set(ByVal value As dbIconInfo)
                ' Replaces the shared value for every caller at once. There is no per-page
                ' override.
                _archive = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-area-chart". Assigning Nothing here makes later
        ''' reads return Nothing.
        ''' </summary>
        Public Shared Property area_chart As dbIconInfo
            Get
                ' Returns the shared _area_chart value as last stored.
                Return _area_chart
            End Get
            Set(ByVal value As dbIconInfo)
                ' The shared constructor reaches this setter once, when it assigns "fa
                ' fa-area-chart".
                _area_chart = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-arrows". It is separate from arrows_h and
        ''' arrows_v, so replacing it leaves those two untouched.
        ''' </summary>
        Public Shared Property arrows As dbIconInfo
            Get
                ' Reads only _arrows. The values of arrows_h and arrows_v play no part.
                Return _arrows
            End Get
            Set(ByVal value As dbIconInfo)
                ' Writes only _arrows, leaving the two directional arrow entries as they were.
                _arrows = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-arrows-h". Same pass-through get and set as
        ''' address_book.
        ''' </summary>
        Public Shared Property arrows_h As dbIconInfo
            Get
                ' Returns the shared _arrows_h value as last stored.
                Return _arrows_h
            End Get
            Set(ByVal value As dbIconInfo)
                ' Stored with no check, like the other setters in this class.
                _arrows_h = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-arrows-v". Same pass-through get and set as
        ''' address_book.
        ''' </summary>
        Public Shared Property arrows_v As dbIconInfo
            Get
                ' Returns the shared _arrows_v value as last stored.
                Return _arrows_v
            End Get
            Set(ByVal value As dbIconInfo)
                ' The shared constructor reaches this setter once, when it assigns "fa
                ' fa-arrows-v".
                _arrows_v = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-american-sign-language-interpreting". Its place
        ''' among the properties matches its place in the constructor, and neither order matters.
        ''' </summary>
        Public Shared Property american_sign_language_interpreting As dbIconInfo
            Get
                ' Reads the shared field. The value is already set here, even though the
                ' constructor assigns this entry out of alphabetical order.
                Return _american_sign_language_interpreting
            End Get
            Set(ByVal value As dbIconInfo)
                ' Called once by the shared constructor after arrows_v has been assigned, and
                ' again on any later assignment.
                _american_sign_language_interpreting = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-assistive-listening-systems". Same pass-through
        ''' get and set as address_book.
        ''' </summary>
        Public Shared Property assistive_listening_systems As dbIconInfo
            Get
                ' Returns the shared _assistive_listening_systems value as last stored.
                Return _assistive_listening_systems
            End Get
            Set(ByVal value As dbIconInfo)
                ' Writes only this entry's field. No other property reads
                ' _assistive_listening_systems.
                _assistive_listening_systems = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-asterisk". Same pass-through get and set as
        ''' address_book.
        ''' </summary>
        Public Shared Property asterisk As dbIconInfo
            Get
                ' Returns the shared _asterisk value as last stored.
                Return _asterisk
            End Get
            Set(ByVal value As dbIconInfo)
                ' The shared constructor reaches this setter once. After that, only explicit
                ' assignments change the value.
                _asterisk = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as the entry built from "fa fa-at". Like every property here, it can be replaced
        ''' at run time for all callers, and Nothing is stored as given.
        ''' </summary>
        Public Shared Property at As dbIconInfo
            Get
                ' Returns the shared _at value as last stored.
                Return _at
            End Get
            Set(ByVal value As dbIconInfo)
                ' The last setter in this file. Like the others, it stores the value as given into
                ' its own shared field.
                _at = value
            End Set
        End Property
    End Class
End Class
