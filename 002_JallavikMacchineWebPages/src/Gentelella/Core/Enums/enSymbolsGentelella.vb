#Region " Option Explicit "

Option Explicit On
Option Infer Off
Option Strict On

#End Region

#Region " Namespace Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums "

Namespace Gentelella.Core.Enums

#Region " classi utility per gestire enumerativi di alcuni symboli "

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   Enum Tabber Side
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    Public Enum enGnUlTabAlignClass

        ''' <summary>
        ''' Values are implicit: bar_tabs = 0, right = 1. An unset field reads as bar_tabs, and
        ''' reordering the members changes stored values.
        ''' </summary>
        bar_tabs
        right

    End Enum

    ''' <summary>
    ''' Font Awesome glyph codes used by tagGnFAwesome. There is no As clause, so the underlying
    ''' type is Integer. Each value is the glyph's code point in the Unicode private use area, and
    ''' the trailing comment gives the same number in hexadecimal.
    ''' </summary>
    Public Enum enSymbolsAwesome

        ''' <summary>
        ''' Zero is the default of an unset field and does not name a glyph.
        ''' </summary>
        none = 0
        ''' <summary>
        ''' 61440 = 0xF000, the first code of the block. Each later member is the decimal form of
        ''' its hex comment.
        ''' </summary>
        fa_glass = 61440            'uf000
        fa_music = 61441            'uf001
        fa_search = 61442           'uf002
        fa_envelope_o = 61443       'uf003
        fa_heart = 61444            'uf004
        fa_star = 61445             'uf005
        fa_star_o = 61446           'uf006
        fa_user = 61447             'uf007
        fa_film = 61448             'uf008
        fa_th_large = 61449         'uf009
        fa_th = 61450               'uf00a
        fa_th_list = 61451          'uf00b
        fa_check = 61452            'uf00c
        fa_remove = 61453           'uf00d
        fa_search_plus = 61454      'uf00e
        ''' <summary>
        ''' 61455 (0xF00F) has no member, so the values are not contiguous. Casting an integer from
        ''' a range can give a value that is not a defined member.
        ''' </summary>
        fa_search_minus = 61456     'uf010
        fa_power_off = 61457        'uf011
        fa_signal = 61458           'uf012
        fa_gear = 61459             'uf013
        fa_trash_o = 61460          'uf014
        fa_home = 61461             'uf015
        fa_file_o = 61462           'uf016
        fa_clock_o = 61463          'uf017
        fa_road = 61464             'uf018
        fa_download = 61465         'uf019
        fa_arrow_circle_o_down = 61466 'uf01a
        fa_arrow_circle_o_up = 61467 'uf01b
        fa_inbox = 61468            'uf01c
        fa_play_circle_o = 61469    'uf01d
        fa_rotate_right = 61470     'uf01e
        ''' <summary>
        ''' 61471 and 61472 (0xF01F and 0xF020) are skipped here.
        ''' </summary>
        fa_refresh = 61473          'uf021
        fa_list_alt = 61474         'uf022
        fa_lock = 61475             'uf023
        fa_flag = 61476             'uf024
        fa_headphones = 61477       'uf025
        fa_volume_off = 61478       'uf026
        fa_volume_down = 61479      'uf027
        fa_volume_up = 61480        'uf028
        fa_qrcode = 61481           'uf029
        fa_barcode = 61482          'uf02a
        fa_tag = 61483              'uf02b
        fa_tags = 61484             'uf02c
        fa_book = 61485             'uf02d
        fa_bookmark = 61486         'uf02e
        fa_print = 61487            'uf02f
        fa_camera = 61488           'uf030
        fa_font = 61489             'uf031
        fa_bold = 61490             'uf032
        fa_italic = 61491           'uf033
        fa_text_height = 61492      'uf034
        fa_text_width = 61493       'uf035
        fa_align_left = 61494       'uf036
        fa_align_center = 61495     'uf037
        fa_align_right = 61496      'uf038
        fa_align_justify = 61497    'uf039
        fa_list = 61498             'uf03a
        fa_dedent = 61499           'uf03b
        fa_indent = 61500           'uf03c
        fa_video_camera = 61501     'uf03d
        fa_photo = 61502            'uf03e
        ''' <summary>
        ''' 61503 (0xF03F) has no member.
        ''' </summary>
        fa_pencil = 61504           'uf040
        fa_map_marker = 61505       'uf041
        fa_adjust = 61506           'uf042
        fa_tint = 61507             'uf043
        fa_edit = 61508             'uf044
        fa_share_square_o = 61509   'uf045
        fa_check_square_o = 61510   'uf046
        fa_arrows = 61511           'uf047
        fa_step_backward = 61512    'uf048
        fa_fast_backward = 61513    'uf049
        fa_backward = 61514         'uf04a
        fa_play = 61515             'uf04b
        fa_pause = 61516            'uf04c
        fa_stop = 61517             'uf04d
        fa_forward = 61518          'uf04e
        fa_fast_forward = 61520     'uf050
        fa_step_forward = 61521     'uf051
        fa_eject = 61522            'uf052
        fa_chevron_left = 61523     'uf053
        fa_chevron_right = 61524    'uf054
        fa_plus_circle = 61525      'uf055
        fa_minus_circle = 61526     'uf056
        fa_times_circle = 61527     'uf057
        fa_check_circle = 61528     'uf058
        fa_question_circle = 61529  'uf059
        fa_info_circle = 61530      'uf05a
        fa_crosshairs = 61531       'uf05b
        fa_times_circle_o = 61532   'uf05c
        fa_check_circle_o = 61533   'uf05d
        fa_ban = 61534              'uf05e
        fa_arrow_left = 61536       'uf060
        fa_arrow_right = 61537      'uf061
        fa_arrow_up = 61538         'uf062
        fa_arrow_down = 61539       'uf063
        fa_mail_forward = 61540     'uf064
        fa_expand = 61541           'uf065
        fa_compress = 61542         'uf066
        fa_plus = 61543             'uf067
        fa_minus = 61544            'uf068
        fa_asterisk = 61545         'uf069
        fa_exclamation_circle = 61546 'uf06a
        fa_gift = 61547             'uf06b
        fa_leaf = 61548             'uf06c
        fa_fire = 61549             'uf06d
        fa_eye = 61550              'uf06e
        fa_eye_slash = 61552        'uf070
        fa_warning = 61553          'uf071
        fa_plane = 61554            'uf072
        fa_calendar = 61555         'uf073
        fa_random = 61556           'uf074
        fa_comment = 61557          'uf075
        fa_magnet = 61558           'uf076
        fa_chevron_up = 61559       'uf077
        fa_chevron_down = 61560     'uf078
        fa_retweet = 61561          'uf079
        fa_shopping_cart = 61562    'uf07a
        fa_folder = 61563           'uf07b
        fa_folder_open = 61564      'uf07c
        fa_arrows_v = 61565         'uf07d
        fa_arrows_h = 61566         'uf07e
        fa_bar_chart_o = 61568      'uf080
        fa_twitter_square = 61569   'uf081
        fa_facebook_square = 61570  'uf082
        fa_camera_retro = 61571     'uf083
        fa_key = 61572              'uf084
        fa_gears = 61573            'uf085
        fa_comments = 61574         'uf086
        fa_thumbs_o_up = 61575      'uf087
        fa_thumbs_o_down = 61576    'uf088
        fa_star_half = 61577        'uf089
        fa_heart_o = 61578          'uf08a
        fa_sign_out = 61579         'uf08b
        fa_linkedin_square = 61580  'uf08c
        fa_thumb_tack = 61581       'uf08d
        fa_external_link = 61582    'uf08e
        fa_sign_in = 61584          'uf090
        fa_trophy = 61585           'uf091
        fa_github_square = 61586    'uf092
        fa_upload = 61587           'uf093
        fa_lemon_o = 61588          'uf094
        fa_phone = 61589            'uf095
        fa_square_o = 61590         'uf096
        fa_bookmark_o = 61591       'uf097
        fa_phone_square = 61592     'uf098
        fa_twitter = 61593          'uf099
        fa_facebook_f = 61594       'uf09a
        fa_github = 61595           'uf09b
        fa_unlock = 61596           'uf09c
        fa_credit_card = 61597      'uf09d
        fa_feed = 61598             'uf09e
        fa_hdd_o = 61600            'uf0a0
        fa_bullhorn = 61601         'uf0a1
        ''' <summary>
        ''' The values are not in ascending order at this point: fa_bell is 0xF0F3 but sits between
        ''' 0xF0A1 and 0xF0A3. Code that needs sorted values must sort them itself.
        ''' </summary>
        fa_bell = 61683             'uf0f3
        fa_certificate = 61603      'uf0a3
        fa_hand_o_right = 61604     'uf0a4
        fa_hand_o_left = 61605      'uf0a5
        fa_hand_o_up = 61606        'uf0a6
        fa_hand_o_down = 61607      'uf0a7
        fa_arrow_circle_left = 61608 'uf0a8
        fa_arrow_circle_right = 61609 'uf0a9
        fa_arrow_circle_up = 61610  'uf0aa
        fa_arrow_circle_down = 61611 'uf0ab
        fa_globe = 61612            'uf0ac
        fa_wrench = 61613           'uf0ad
        fa_tasks = 61614            'uf0ae
        ''' <summary>
        ''' 61615 (0xF0AF) is skipped.
        ''' </summary>
        fa_filter = 61616           'uf0b0
        fa_briefcase = 61617        'uf0b1
        fa_arrows_alt = 61618       'uf0b2
        ''' <summary>
        ''' The values jump from 61618 (0xF0B2) to 61632 (0xF0C0); 0xF0B3 to 0xF0BF have no members.
        ''' </summary>
        fa_group = 61632            'uf0c0
        fa_chain = 61633            'uf0c1
        fa_cloud = 61634            'uf0c2
        fa_flask = 61635            'uf0c3
        fa_cut = 61636              'uf0c4
        fa_copy = 61637             'uf0c5
        fa_paperclip = 61638        'uf0c6
        fa_save = 61639             'uf0c7
        fa_square = 61640           'uf0c8
        fa_navicon = 61641          'uf0c9
        fa_list_ul = 61642          'uf0ca
        fa_list_ol = 61643          'uf0cb
        fa_strikethrough = 61644    'uf0cc
        fa_underline = 61645        'uf0cd
        fa_table = 61646            'uf0ce
        fa_magic = 61648            'uf0d0
        fa_truck = 61649            'uf0d1
        fa_pinterest = 61650        'uf0d2
        fa_pinterest_square = 61651 'uf0d3
        fa_google_plus_square = 61652 'uf0d4
        fa_google_plus = 61653      'uf0d5
        fa_money = 61654            'uf0d6
        fa_caret_down = 61655       'uf0d7
        fa_caret_up = 61656         'uf0d8
        fa_caret_left = 61657       'uf0d9
        fa_caret_right = 61658      'uf0da
        fa_columns = 61659          'uf0db
        fa_unsorted = 61660         'uf0dc
        fa_sort_down = 61661        'uf0dd
        fa_sort_up = 61662          'uf0de
        fa_envelope = 61664         'uf0e0
        fa_linkedin = 61665         'uf0e1
        fa_rotate_left = 61666      'uf0e2
        fa_legal = 61667            'uf0e3
        fa_dashboard = 61668        'uf0e4
        fa_comment_o = 61669        'uf0e5
        fa_comments_o = 61670       'uf0e6
        fa_flash = 61671            'uf0e7
        fa_sitemap = 61672          'uf0e8
        fa_umbrella = 61673         'uf0e9
        fa_paste = 61674            'uf0ea
        fa_lightbulb_o = 61675      'uf0eb
        fa_exchange = 61676         'uf0ec
        fa_cloud_download = 61677   'uf0ed
        fa_cloud_upload = 61678     'uf0ee
        fa_user_md = 61680          'uf0f0
        fa_stethoscope = 61681      'uf0f1
        fa_suitcase = 61682         'uf0f2
        ''' <summary>
        ''' fa_bell_o is 0xF0A2 but is listed among the 0xF0Fx codes. Each name still matches its
        ''' own hex comment.
        ''' </summary>
        fa_bell_o = 61602           'uf0a2
        fa_coffee = 61684           'uf0f4
        fa_cutlery = 61685          'uf0f5
        fa_file_text_o = 61686      'uf0f6
        fa_building_o = 61687       'uf0f7
        fa_hospital_o = 61688       'uf0f8
        fa_ambulance = 61689        'uf0f9
        fa_medkit = 61690           'uf0fa
        fa_fighter_jet = 61691      'uf0fb
        ''' <summary>
        ''' Used by the test page heading. 61692 = 61440 + 252 = 0xF0FC.
        ''' </summary>
        fa_beer = 61692             'uf0fc
        fa_h_square = 61693         'uf0fd
        fa_plus_square = 61694      'uf0fe
        ''' <summary>
        ''' 61695 (0xF0FF) is skipped, and the values continue at 0xF100.
        ''' </summary>
        fa_angle_double_left = 61696 'uf100
        fa_angle_double_right = 61697 'uf101
        fa_angle_double_up = 61698  'uf102
        fa_angle_double_down = 61699 'uf103
        fa_angle_left = 61700       'uf104
        fa_angle_right = 61701      'uf105
        fa_angle_up = 61702         'uf106
        fa_angle_down = 61703       'uf107
        fa_desktop = 61704          'uf108
        fa_laptop = 61705           'uf109
        fa_tablet = 61706           'uf10a
        fa_mobile_phone = 61707     'uf10b
        fa_circle_o = 61708         'uf10c
        fa_quote_left = 61709       'uf10d
        fa_quote_right = 61710      'uf10e
        fa_spinner = 61712          'uf110
        fa_circle = 61713           'uf111
        fa_mail_reply = 61714       'uf112
        fa_github_alt = 61715       'uf113
        fa_folder_o = 61716         'uf114
        fa_folder_open_o = 61717    'uf115
        fa_smile_o = 61720          'uf118
        fa_frown_o = 61721          'uf119
        fa_meh_o = 61722            'uf11a
        fa_gamepad = 61723          'uf11b
        fa_keyboard_o = 61724       'uf11c
        fa_flag_o = 61725           'uf11d
        fa_flag_checkered = 61726   'uf11e
        fa_terminal = 61728         'uf120
        fa_code = 61729             'uf121
        fa_mail_reply_all = 61730   'uf122
        fa_star_half_empty = 61731  'uf123
        fa_location_arrow = 61732   'uf124
        fa_crop = 61733             'uf125
        fa_code_fork = 61734        'uf126
        fa_unlink = 61735           'uf127
        fa_question = 61736         'uf128
        fa_info = 61737             'uf129
        fa_exclamation = 61738      'uf12a
        fa_superscript = 61739      'uf12b
        fa_subscript = 61740        'uf12c
        fa_eraser = 61741           'uf12d
        fa_puzzle_piece = 61742     'uf12e
        fa_microphone = 61744       'uf130
        fa_microphone_slash = 61745 'uf131
        fa_shield = 61746           'uf132
        fa_calendar_o = 61747       'uf133
        fa_fire_extinguisher = 61748 'uf134
        fa_rocket = 61749           'uf135
        fa_maxcdn = 61750           'uf136
        fa_chevron_circle_left = 61751 'uf137
        fa_chevron_circle_right = 61752 'uf138
        fa_chevron_circle_up = 61753 'uf139
        fa_chevron_circle_down = 61754 'uf13a
        fa_html5 = 61755            'uf13b
        fa_css3 = 61756             'uf13c
        fa_anchor = 61757           'uf13d
        fa_unlock_alt = 61758       'uf13e
        fa_bullseye = 61760         'uf140
        fa_ellipsis_h = 61761       'uf141
        fa_ellipsis_v = 61762       'uf142
        fa_rss_square = 61763       'uf143
        fa_play_circle = 61764      'uf144
        fa_ticket = 61765           'uf145
        fa_minus_square = 61766     'uf146
        fa_minus_square_o = 61767   'uf147
        fa_level_up = 61768         'uf148
        fa_level_down = 61769       'uf149
        fa_check_square = 61770     'uf14a
        fa_pencil_square = 61771    'uf14b
        fa_external_link_square = 61772 'uf14c
        fa_share_square = 61773     'uf14d
        fa_compass = 61774          'uf14e
        fa_toggle_down = 61776      'uf150
        fa_toggle_up = 61777        'uf151
        fa_toggle_right = 61778     'uf152
        fa_euro = 61779             'uf153
        fa_gbp = 61780              'uf154
        fa_dollar = 61781           'uf155
        fa_rupee = 61782            'uf156
        fa_cny = 61783              'uf157
        fa_ruble = 61784            'uf158
        fa_won = 61785              'uf159
        fa_bitcoin = 61786          'uf15a
        fa_file = 61787             'uf15b
        fa_file_text = 61788        'uf15c
        fa_sort_alpha_asc = 61789   'uf15d
        fa_sort_alpha_desc = 61790  'uf15e
        fa_sort_amount_asc = 61792  'uf160
        fa_sort_amount_desc = 61793 'uf161
        fa_sort_numeric_asc = 61794 'uf162
        fa_sort_numeric_desc = 61795 'uf163
        fa_thumbs_up = 61796        'uf164
        fa_thumbs_down = 61797      'uf165
        fa_youtube_square = 61798   'uf166
        fa_youtube = 61799          'uf167
        fa_xing = 61800             'uf168
        fa_xing_square = 61801      'uf169
        fa_youtube_play = 61802     'uf16a
        fa_dropbox = 61803          'uf16b
        fa_stack_overflow = 61804   'uf16c
        fa_instagram = 61805        'uf16d
        fa_flickr = 61806           'uf16e
        fa_adn = 61808              'uf170
        fa_bitbucket = 61809        'uf171
        fa_bitbucket_square = 61810 'uf172
        fa_tumblr = 61811           'uf173
        fa_tumblr_square = 61812    'uf174
        fa_long_arrow_down = 61813  'uf175
        fa_long_arrow_up = 61814    'uf176
        fa_long_arrow_left = 61815  'uf177
        fa_long_arrow_right = 61816 'uf178
        fa_apple = 61817            'uf179
        fa_windows = 61818          'uf17a
        fa_android = 61819          'uf17b
        fa_linux = 61820            'uf17c
        fa_dribbble = 61821         'uf17d
        fa_skype = 61822            'uf17e
        fa_foursquare = 61824       'uf180
        fa_trello = 61825           'uf181
        fa_female = 61826           'uf182
        fa_male = 61827             'uf183
        fa_gittip = 61828           'uf184
        fa_sun_o = 61829            'uf185
        fa_moon_o = 61830           'uf186
        fa_archive = 61831          'uf187
        fa_bug = 61832              'uf188
        fa_vk = 61833               'uf189
        fa_weibo = 61834            'uf18a
        fa_renren = 61835           'uf18b
        fa_pagelines = 61836        'uf18c
        fa_stack_exchange = 61837   'uf18d
        fa_arrow_circle_o_right = 61838 'uf18e
        fa_arrow_circle_o_left = 61840 'uf190
        fa_toggle_left = 61841      'uf191
        fa_dot_circle_o = 61842     'uf192
        fa_wheelchair = 61843       'uf193
        fa_vimeo_square = 61844     'uf194
        fa_turkish_lira = 61845     'uf195
        fa_plus_square_o = 61846    'uf196
        fa_space_shuttle = 61847    'uf197
        fa_slack = 61848            'uf198
        fa_envelope_square = 61849  'uf199
        fa_wordpress = 61850        'uf19a
        fa_openid = 61851           'uf19b
        fa_institution = 61852      'uf19c
        fa_mortar_board = 61853     'uf19d
        fa_yahoo = 61854            'uf19e
        fa_google = 61856           'uf1a0
        fa_reddit = 61857           'uf1a1
        fa_reddit_square = 61858    'uf1a2
        fa_stumbleupon_circle = 61859 'uf1a3
        fa_stumbleupon = 61860      'uf1a4
        fa_delicious = 61861        'uf1a5
        fa_digg = 61862             'uf1a6
        fa_pied_piper_pp = 61863    'uf1a7
        fa_pied_piper_alt = 61864   'uf1a8
        fa_drupal = 61865           'uf1a9
        fa_joomla = 61866           'uf1aa
        fa_language = 61867         'uf1ab
        fa_fax = 61868              'uf1ac
        fa_building = 61869         'uf1ad
        fa_child = 61870            'uf1ae
        fa_paw = 61872              'uf1b0
        fa_spoon = 61873            'uf1b1
        fa_cube = 61874             'uf1b2
        fa_cubes = 61875            'uf1b3
        fa_behance = 61876          'uf1b4
        fa_behance_square = 61877   'uf1b5
        fa_steam = 61878            'uf1b6
        fa_steam_square = 61879     'uf1b7
        fa_recycle = 61880          'uf1b8
        fa_automobile = 61881       'uf1b9
        fa_cab = 61882              'uf1ba
        fa_tree = 61883             'uf1bb
        fa_spotify = 61884          'uf1bc
        fa_deviantart = 61885       'uf1bd
        fa_soundcloud = 61886       'uf1be
        fa_database = 61888         'uf1c0
        fa_file_pdf_o = 61889       'uf1c1
        fa_file_word_o = 61890      'uf1c2
        fa_file_excel_o = 61891     'uf1c3
        fa_file_powerpoint_o = 61892 'uf1c4
        fa_file_photo_o = 61893     'uf1c5
        fa_file_zip_o = 61894       'uf1c6
        fa_file_sound_o = 61895     'uf1c7
        fa_file_movie_o = 61896     'uf1c8
        fa_file_code_o = 61897      'uf1c9
        fa_vine = 61898             'uf1ca
        fa_codepen = 61899          'uf1cb
        fa_jsfiddle = 61900         'uf1cc
        fa_life_bouy = 61901        'uf1cd
        fa_circle_o_notch = 61902   'uf1ce
        fa_ra = 61904               'uf1d0
        fa_ge = 61905               'uf1d1
        fa_git_square = 61906       'uf1d2
        fa_git = 61907              'uf1d3
        fa_y_combinator_square = 61908 'uf1d4
        fa_tencent_weibo = 61909    'uf1d5
        fa_qq = 61910               'uf1d6
        fa_wechat = 61911           'uf1d7
        fa_send = 61912             'uf1d8
        fa_send_o = 61913           'uf1d9
        fa_history = 61914          'uf1da
        fa_circle_thin = 61915      'uf1db
        fa_header = 61916           'uf1dc
        fa_paragraph = 61917        'uf1dd
        fa_sliders = 61918          'uf1de
        fa_share_alt = 61920        'uf1e0
        fa_share_alt_square = 61921 'uf1e1
        fa_bomb = 61922             'uf1e2
        fa_soccer_ball_o = 61923    'uf1e3
        fa_tty = 61924              'uf1e4
        fa_binoculars = 61925       'uf1e5
        fa_plug = 61926             'uf1e6
        fa_slideshare = 61927       'uf1e7
        fa_twitch = 61928           'uf1e8
        fa_yelp = 61929             'uf1e9
        fa_newspaper_o = 61930      'uf1ea
        fa_wifi = 61931             'uf1eb
        fa_calculator = 61932       'uf1ec
        fa_paypal = 61933           'uf1ed
        fa_google_wallet = 61934    'uf1ee
        fa_cc_visa = 61936          'uf1f0
        fa_cc_mastercard = 61937    'uf1f1
        fa_cc_discover = 61938      'uf1f2
        fa_cc_amex = 61939          'uf1f3
        fa_cc_paypal = 61940        'uf1f4
        fa_cc_stripe = 61941        'uf1f5
        fa_bell_slash = 61942       'uf1f6
        fa_bell_slash_o = 61943     'uf1f7
        fa_trash = 61944            'uf1f8
        fa_copyright = 61945        'uf1f9
        fa_at = 61946               'uf1fa
        fa_eyedropper = 61947       'uf1fb
        fa_paint_brush = 61948      'uf1fc
        fa_birthday_cake = 61949    'uf1fd
        fa_area_chart = 61950       'uf1fe
        fa_pie_chart = 61952        'uf200
        fa_line_chart = 61953       'uf201
        fa_lastfm = 61954           'uf202
        fa_lastfm_square = 61955    'uf203
        fa_toggle_off = 61956       'uf204
        fa_toggle_on = 61957        'uf205
        fa_bicycle = 61958          'uf206
        fa_bus = 61959              'uf207
        fa_ioxhost = 61960          'uf208
        fa_angellist = 61961        'uf209
        fa_cc = 61962               'uf20a
        fa_shekel = 61963           'uf20b
        fa_meanpath = 61964         'uf20c
        fa_buysellads = 61965       'uf20d
        fa_connectdevelop = 61966   'uf20e
        fa_dashcube = 61968         'uf210
        fa_forumbee = 61969         'uf211
        fa_leanpub = 61970          'uf212
        fa_sellsy = 61971           'uf213
        fa_shirtsinbulk = 61972     'uf214
        fa_simplybuilt = 61973      'uf215
        fa_skyatlas = 61974         'uf216
        fa_cart_plus = 61975        'uf217
        fa_cart_arrow_down = 61976  'uf218
        fa_diamond = 61977          'uf219
        fa_ship = 61978             'uf21a
        fa_user_secret = 61979      'uf21b
        fa_motorcycle = 61980       'uf21c
        fa_street_view = 61981      'uf21d
        fa_heartbeat = 61982        'uf21e
        ''' <summary>
        ''' 61983 and 61984 (0xF21F and 0xF220) have no members.
        ''' </summary>
        fa_venus = 61985            'uf221
        fa_mars = 61986             'uf222
        fa_mercury = 61987          'uf223
        fa_intersex = 61988         'uf224
        fa_transgender_alt = 61989  'uf225
        fa_venus_double = 61990     'uf226
        fa_mars_double = 61991      'uf227
        fa_venus_mars = 61992       'uf228
        fa_mars_stroke = 61993      'uf229
        fa_mars_stroke_v = 61994    'uf22a
        fa_mars_stroke_h = 61995    'uf22b
        fa_neuter = 61996           'uf22c
        fa_genderless = 61997       'uf22d
        fa_facebook_official = 62000 'uf230
        fa_pinterest_p = 62001      'uf231
        fa_whatsapp = 62002         'uf232
        fa_server = 62003           'uf233
        fa_user_plus = 62004        'uf234
        fa_user_times = 62005       'uf235
        fa_hotel = 62006            'uf236
        fa_viacoin = 62007          'uf237
        fa_train = 62008            'uf238
        fa_subway = 62009           'uf239
        fa_medium = 62010           'uf23a
        fa_yc = 62011               'uf23b
        fa_optin_monster = 62012    'uf23c
        fa_opencart = 62013         'uf23d
        fa_expeditedssl = 62014     'uf23e
        ''' <summary>
        ''' The battery members run downward: battery_4 has the lowest code and battery_0 the
        ''' highest.
        ''' </summary>
        fa_battery_4 = 62016        'uf240
        fa_battery_3 = 62017        'uf241
        fa_battery_2 = 62018        'uf242
        fa_battery_1 = 62019        'uf243
        fa_battery_0 = 62020        'uf244
        fa_mouse_pointer = 62021    'uf245
        fa_i_cursor = 62022         'uf246
        fa_object_group = 62023     'uf247
        fa_object_ungroup = 62024   'uf248
        fa_sticky_note = 62025      'uf249
        fa_sticky_note_o = 62026    'uf24a
        fa_cc_jcb = 62027           'uf24b
        fa_cc_diners_club = 62028   'uf24c
        fa_clone = 62029            'uf24d
        fa_balance_scale = 62030    'uf24e
        fa_hourglass_o = 62032      'uf250
        fa_hourglass_1 = 62033      'uf251
        fa_hourglass_2 = 62034      'uf252
        fa_hourglass_3 = 62035      'uf253
        fa_hourglass = 62036        'uf254
        fa_hand_grab_o = 62037      'uf255
        fa_hand_stop_o = 62038      'uf256
        fa_hand_scissors_o = 62039  'uf257
        fa_hand_lizard_o = 62040    'uf258
        fa_hand_spock_o = 62041     'uf259
        fa_hand_pointer_o = 62042   'uf25a
        fa_hand_peace_o = 62043     'uf25b
        fa_trademark = 62044        'uf25c
        fa_registered = 62045       'uf25d
        fa_creative_commons = 62046 'uf25e
        fa_gg = 62048               'uf260
        fa_gg_circle = 62049        'uf261
        fa_tripadvisor = 62050      'uf262
        fa_odnoklassniki = 62051    'uf263
        fa_odnoklassniki_square = 62052 'uf264
        fa_get_pocket = 62053       'uf265
        fa_wikipedia_w = 62054      'uf266
        fa_safari = 62055           'uf267
        fa_chrome = 62056           'uf268
        fa_firefox = 62057          'uf269
        fa_opera = 62058            'uf26a
        fa_internet_explorer = 62059 'uf26b
        fa_tv = 62060               'uf26c
        fa_contao = 62061           'uf26d
        fa_500px = 62062            'uf26e
        fa_amazon = 62064           'uf270
        fa_calendar_plus_o = 62065  'uf271
        fa_calendar_minus_o = 62066 'uf272
        fa_calendar_times_o = 62067 'uf273
        fa_calendar_check_o = 62068 'uf274
        fa_industry = 62069         'uf275
        fa_map_pin = 62070          'uf276
        fa_map_signs = 62071        'uf277
        fa_map_o = 62072            'uf278
        fa_map = 62073              'uf279
        fa_commenting = 62074       'uf27a
        fa_commenting_o = 62075     'uf27b
        fa_houzz = 62076            'uf27c
        fa_vimeo = 62077            'uf27d
        fa_black_tie = 62078        'uf27e
        fa_fonticons = 62080        'uf280
        fa_reddit_alien = 62081     'uf281
        fa_edge = 62082             'uf282
        fa_credit_card_alt = 62083  'uf283
        fa_codiepie = 62084         'uf284
        fa_modx = 62085             'uf285
        fa_fort_awesome = 62086     'uf286
        fa_usb = 62087              'uf287
        fa_product_hunt = 62088     'uf288
        fa_mixcloud = 62089         'uf289
        fa_scribd = 62090           'uf28a
        fa_pause_circle = 62091     'uf28b
        fa_pause_circle_o = 62092   'uf28c
        fa_stop_circle = 62093      'uf28d
        fa_stop_circle_o = 62094    'uf28e
        fa_shopping_bag = 62096     'uf290
        fa_shopping_basket = 62097  'uf291
        fa_hashtag = 62098          'uf292
        fa_bluetooth = 62099        'uf293
        fa_bluetooth_b = 62100      'uf294
        fa_percent = 62101          'uf295
        fa_gitlab = 62102           'uf296
        fa_wpbeginner = 62103       'uf297
        fa_wpforms = 62104          'uf298
        fa_envira = 62105           'uf299
        fa_universal_access = 62106 'uf29a
        fa_wheelchair_alt = 62107   'uf29b
        fa_question_circle_o = 62108 'uf29c
        fa_blind = 62109            'uf29d
        fa_audio_description = 62110 'uf29e
        fa_volume_control_phone = 62112 'uf2a0
        fa_braille = 62113          'uf2a1
        fa_assistive_listening_systems = 62114 'uf2a2
        fa_asl_interpreting = 62115 'uf2a3
        fa_deafness = 62116         'uf2a4
        fa_glide = 62117            'uf2a5
        fa_glide_g = 62118          'uf2a6
        fa_signing = 62119          'uf2a7
        fa_low_vision = 62120       'uf2a8
        fa_viadeo = 62121           'uf2a9
        fa_viadeo_square = 62122    'uf2aa
        fa_snapchat = 62123         'uf2ab
        fa_snapchat_ghost = 62124   'uf2ac
        fa_snapchat_square = 62125  'uf2ad
        fa_pied_piper = 62126       'uf2ae
        fa_first_order = 62128      'uf2b0
        fa_yoast = 62129            'uf2b1
        fa_themeisle = 62130        'uf2b2
        fa_google_plus_circle = 62131 'uf2b3
        ''' <summary>
        ''' The last member, 62132 = 0xF2B4. Every value is below 0xFFFF, so each glyph fits in one
        ''' UTF-16 char.
        ''' </summary>
        fa_fa = 62132               'uf2b4

    End Enum


#End Region

End Namespace

#End Region
