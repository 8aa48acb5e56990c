' Gives each glyph name an Int32 code, most of them in a run from &HE001 to &HE260 written in
' hexadecimal, with a few outside it. Several names share one code as aliases, one member is
' marked Obsolete, and none = 0 is the empty value. Because the type is a plain enum, converting
' between names and codes relies on the Enum methods, whose handling of shared values and of
' numeric order governs the results.
Namespace Core.Enums

    ''' <summary>
    ''' Enumeratre dei valori delle icone Boostrap 
    ''' </summary>
    ''' <remarks>
    ''' Info generali qui:  http://www.glyphicons.com/
    ''' Altre info generali quì:  http://www.headshift.com/blog/2013/11/4/33-new-glyphicons-added-to-the-free-icon-pack
    ''' 
    ''' La fonte di riferimento di queste icone è questa qui: http://getbootstrap.com/components/#glyphicons
    ''' In pratica prima dvodiverrebbe eseguire questi due comandi Jquery dentro la pagina per validare quali glyphicon sono 
    ''' definiti quì (se le risorse non sono cambiate, quindi) http://getbootstrap.com/components/#glyphicons
    ''' <code>
    ''' var sCodes= ''; 
    ''' $(".bs-glyphicons-list LI span.glyphicon").each(function() {  sCodes+= ( sCodes== '' ? '' : Char(44) & ' ') + $(this).html(); }); 
    ''' var ar = sCodes.split(', '); 
    ''' for (i=0; i< ar.length; i++) { console.log(  '' & ar[i].replace('&#', '').replace(';', '') + ' = fa_' +  ar[i].replace('&#', '').replace(';', '')); }
    ''' </code>
    ''' </remarks>
    Public Enum enBsGlyphicon As Int32


        ''' <summary>
        ''' Zero is the only code without a glyph name, so a default-initialised field of this type
        ''' reads as none, and Enum.IsDefined reports 0 as defined.
        ''' </summary>
        none = 0


        ''' <summary>
        ''' Members are not declared in ascending order. Enum.GetValues sorts by value, so it lists
        ''' none, asterisk (&amp;H2A), plus (&amp;H2B), then yen and jpy (165), euro (&amp;H20AC)
        ''' and ruble (&amp;H20BD) before minus (&amp;H2212), and glyphicon_apple (&amp;HF8FF) comes
        ''' last.
        ''' </summary>
        glyphicon_asterisk = &H2A
        glyphicon_plus = &H2B
        glyphicon_euro = &H20AC
        glyphicon_minus = &H2212
        glyphicon_cloud = &H2601
        glyphicon_envelope = &H2709
        glyphicon_pencil = &H270F
        ''' <summary>
        ''' From here on, codes such as &amp;HE001 (57345) exceed Int16's maximum of 32767, so an
        ''' Int16 base could not hold them. The largest code is &amp;HF8FF (63743).
        ''' </summary>
        glyphicon_glass = &HE001
        glyphicon_music = &HE002
        glyphicon_search = &HE003
        glyphicon_heart = &HE005
        glyphicon_star = &HE006
        glyphicon_star_empty = &HE007
        glyphicon_user = &HE008
        glyphicon_film = &HE009
        glyphicon_th_large = &HE010
        glyphicon_th = &HE011
        glyphicon_th_list = &HE012
        glyphicon_ok = &HE013
        glyphicon_remove = &HE014
        glyphicon_zoom_in = &HE015
        glyphicon_zoom_out = &HE016
        glyphicon_off = &HE017
        glyphicon_signal = &HE018
        glyphicon_cog = &HE019
        glyphicon_trash = &HE020
        glyphicon_home = &HE021
        glyphicon_file = &HE022
        glyphicon_time = &HE023
        glyphicon_road = &HE024
        glyphicon_download_alt = &HE025
        glyphicon_download = &HE026
        glyphicon_upload = &HE027
        glyphicon_inbox = &HE028
        glyphicon_play_circle = &HE029
        glyphicon_repeat = &HE030
        glyphicon_refresh = &HE031
        glyphicon_list_alt = &HE032
        glyphicon_lock = &HE033
        glyphicon_flag = &HE034
        glyphicon_headphones = &HE035
        glyphicon_volume_off = &HE036
        glyphicon_volume_down = &HE037
        glyphicon_volume_up = &HE038
        glyphicon_qrcode = &HE039
        glyphicon_barcode = &HE040
        glyphicon_tag = &HE041
        glyphicon_tags = &HE042
        glyphicon_book = &HE043
        glyphicon_bookmark = &HE044
        glyphicon_print = &HE045
        glyphicon_camera = &HE046
        glyphicon_font = &HE047
        glyphicon_bold = &HE048
        glyphicon_italic = &HE049
        glyphicon_text_height = &HE050
        glyphicon_text_width = &HE051
        glyphicon_align_left = &HE052
        glyphicon_align_center = &HE053
        glyphicon_align_right = &HE054
        glyphicon_align_justify = &HE055
        glyphicon_list = &HE056
        glyphicon_indent_left = &HE057
        glyphicon_indent_right = &HE058
        glyphicon_facetime_video = &HE059
        glyphicon_picture = &HE060
        ''' <summary>
        ''' No member takes &amp;HE061, so Enum.IsDefined returns False for that code, and the run
        ''' skips from picture to map_marker.
        ''' </summary>
        glyphicon_map_marker = &HE062
        glyphicon_adjust = &HE063
        glyphicon_tint = &HE064
        glyphicon_edit = &HE065
        glyphicon_share = &HE066
        glyphicon_check = &HE067
        glyphicon_move = &HE068
        glyphicon_step_backward = &HE069
        glyphicon_fast_backward = &HE070
        glyphicon_backward = &HE071
        glyphicon_play = &HE072
        glyphicon_pause = &HE073
        glyphicon_stop = &HE074
        glyphicon_forward = &HE075
        glyphicon_fast_forward = &HE076
        glyphicon_step_forward = &HE077
        glyphicon_eject = &HE078
        glyphicon_chevron_left = &HE079
        glyphicon_chevron_right = &HE080
        glyphicon_plus_sign = &HE081
        glyphicon_minus_sign = &HE082
        glyphicon_remove_sign = &HE083
        glyphicon_ok_sign = &HE084
        glyphicon_question_sign = &HE085
        glyphicon_info_sign = &HE086
        glyphicon_screenshot = &HE087
        glyphicon_remove_circle = &HE088
        glyphicon_ok_circle = &HE089
        glyphicon_ban_circle = &HE090
        glyphicon_arrow_left = &HE091
        glyphicon_arrow_right = &HE092
        glyphicon_arrow_up = &HE093
        glyphicon_arrow_down = &HE094
        glyphicon_share_alt = &HE095
        glyphicon_resize_full = &HE096
        glyphicon_resize_small = &HE097
        ''' <summary>
        ''' Using this member raises a compiler warning that carries the suggested replacement,
        ''' while &amp;HE101 stays valid for casts and parsing. The codes jump from &amp;HE097 to
        ''' &amp;HE101 here.
        ''' </summary>
        <Obsolete("Prefer enSymbolsAwesome.fa_exclamation_circle")>
        glyphicon_exclamation_sign = &HE101
        glyphicon_gift = &HE102
        glyphicon_leaf = &HE103
        glyphicon_fire = &HE104
        glyphicon_eye_open = &HE105
        glyphicon_eye_close = &HE106
        glyphicon_warning_sign = &HE107
        glyphicon_plane = &HE108
        glyphicon_calendar = &HE109
        glyphicon_random = &HE110
        glyphicon_comment = &HE111
        glyphicon_magnet = &HE112
        glyphicon_chevron_up = &HE113
        glyphicon_chevron_down = &HE114
        glyphicon_retweet = &HE115
        glyphicon_shopping_cart = &HE116
        glyphicon_folder_close = &HE117
        glyphicon_folder_open = &HE118
        glyphicon_resize_vertical = &HE119
        glyphicon_resize_horizontal = &HE120
        glyphicon_hdd = &HE121
        glyphicon_bullhorn = &HE122
        glyphicon_bell = &HE123
        glyphicon_certificate = &HE124
        glyphicon_thumbs_up = &HE125
        glyphicon_thumbs_down = &HE126
        glyphicon_hand_right = &HE127
        glyphicon_hand_left = &HE128
        glyphicon_hand_up = &HE129
        glyphicon_hand_down = &HE130
        glyphicon_circle_arrow_right = &HE131
        glyphicon_circle_arrow_left = &HE132
        glyphicon_circle_arrow_up = &HE133
        glyphicon_circle_arrow_down = &HE134
        glyphicon_globe = &HE135
        glyphicon_wrench = &HE136
        glyphicon_tasks = &HE137
        glyphicon_filter = &HE138
        glyphicon_briefcase = &HE139
        glyphicon_fullscreen = &HE140
        glyphicon_dashboard = &HE141
        glyphicon_paperclip = &HE142
        glyphicon_heart_empty = &HE143
        glyphicon_link = &HE144
        glyphicon_phone = &HE145
        glyphicon_pushpin = &HE146
        ''' <summary>
        ''' &amp;HE147 has no member, so usd follows pushpin at &amp;HE148.
        ''' </summary>
        glyphicon_usd = &HE148
        glyphicon_gbp = &HE149
        glyphicon_sort = &HE150
        glyphicon_sort_by_alphabet = &HE151
        glyphicon_sort_by_alphabet_alt = &HE152
        glyphicon_sort_by_order = &HE153
        glyphicon_sort_by_order_alt = &HE154
        glyphicon_sort_by_attributes = &HE155
        glyphicon_sort_by_attributes_alt = &HE156
        glyphicon_unchecked = &HE157
        glyphicon_expand = &HE158
        glyphicon_collapse_down = &HE159
        glyphicon_collapse_up = &HE160
        glyphicon_log_in = &HE161
        glyphicon_flash = &HE162
        glyphicon_log_out = &HE163
        glyphicon_new_window = &HE164
        glyphicon_record = &HE165
        glyphicon_save = &HE166
        glyphicon_open = &HE167
        glyphicon_saved = &HE168
        glyphicon_import = &HE169
        glyphicon_export = &HE170
        glyphicon_send = &HE171
        glyphicon_floppy_disk = &HE172
        glyphicon_floppy_saved = &HE173
        glyphicon_floppy_remove = &HE174
        glyphicon_floppy_save = &HE175
        glyphicon_floppy_open = &HE176
        glyphicon_credit_card = &HE177
        glyphicon_transfer = &HE178
        glyphicon_cutlery = &HE179
        glyphicon_header = &HE180
        glyphicon_compressed = &HE181
        glyphicon_earphone = &HE182
        glyphicon_phone_alt = &HE183
        glyphicon_tower = &HE184
        glyphicon_stats = &HE185
        glyphicon_sd_video = &HE186
        glyphicon_hd_video = &HE187
        glyphicon_subtitles = &HE188
        glyphicon_sound_stereo = &HE189
        glyphicon_sound_dolby = &HE190
        glyphicon_sound_5_1 = &HE191
        glyphicon_sound_6_1 = &HE192
        glyphicon_sound_7_1 = &HE193
        glyphicon_copyright_mark = &HE194
        glyphicon_registration_mark = &HE195
        ''' <summary>
        ''' &amp;HE196 is skipped between registration_mark and cloud_download.
        ''' </summary>
        glyphicon_cloud_download = &HE197
        glyphicon_cloud_upload = &HE198
        glyphicon_tree_conifer = &HE199
        glyphicon_tree_deciduous = &HE200
        glyphicon_cd = &HE201
        glyphicon_save_file = &HE202
        glyphicon_open_file = &HE203
        glyphicon_level_up = &HE204
        glyphicon_copy = &HE205
        glyphicon_paste = &HE206
        ''' <summary>
        ''' &amp;HE207 and &amp;HE208 have no members, so alert follows paste.
        ''' </summary>
        glyphicon_alert = &HE209
        glyphicon_equalizer = &HE210
        glyphicon_king = &HE211
        glyphicon_queen = &HE212
        glyphicon_pawn = &HE213
        glyphicon_bishop = &HE214
        glyphicon_knight = &HE215
        glyphicon_baby_formula = &HE216
        ''' <summary>
        ''' glyphicon_tent sits at &amp;H26FA, outside the &amp;HE2xx run, so GetValues places it
        ''' among the low codes, and no member holds &amp;HE217.
        ''' </summary>
        glyphicon_tent = &H26FA
        glyphicon_blackboard = &HE218
        glyphicon_bed = &HE219
        ''' <summary>
        ''' glyphicon_apple holds the largest code in the enum, and &amp;HE220 has no member.
        ''' </summary>
        glyphicon_apple = &HF8FF
        glyphicon_erase = &HE221
        ''' <summary>
        ''' glyphicon_hourglass also lies outside the run at &amp;H231B, which leaves &amp;HE222
        ''' unused.
        ''' </summary>
        glyphicon_hourglass = &H231B
        glyphicon_lamp = &HE223
        glyphicon_duplicate = &HE224
        glyphicon_piggy_bank = &HE225
        glyphicon_scissors = &HE226


        ''' <summary>
        ''' glyphicon_bitcoin, glyphicon_btc and glyphicon_xbt all equal &amp;HE227. Enum.Parse of
        ''' any of the three names gives the same value, while ToString of that value returns only
        ''' one of the names, with no guarantee which.
        ''' </summary>
        glyphicon_bitcoin = &HE227

        glyphicon_btc = &HE227
        glyphicon_xbt = &HE227
        ''' <summary>
        ''' 165 is written in decimal, with its hex form in the trailing comment. glyphicon_yen and
        ''' glyphicon_jpy are aliases and compare equal.
        ''' </summary>
        glyphicon_yen = 165 '&HA5
        glyphicon_jpy = 165 '&HA5
        ''' <summary>
        ''' glyphicon_ruble and glyphicon_rub share &amp;H20BD and behave as aliases in the same
        ''' way.
        ''' </summary>
        glyphicon_ruble = &H20BD
        glyphicon_rub = &H20BD
        ''' <summary>
        ''' The &amp;HE2xx run resumes at &amp;HE230, with no members for &amp;HE228 or &amp;HE229.
        ''' </summary>
        glyphicon_scale = &HE230
        glyphicon_ice_lolly = &HE231
        glyphicon_ice_lolly_tasted = &HE232
        glyphicon_education = &HE233
        glyphicon_option_horizontal = &HE234
        glyphicon_option_vertical = &HE235
        glyphicon_menu_hamburger = &HE236
        glyphicon_modal_window = &HE237
        glyphicon_oil = &HE238
        glyphicon_grain = &HE239
        glyphicon_sunglasses = &HE240
        glyphicon_text_size = &HE241
        glyphicon_text_color = &HE242
        glyphicon_text_background = &HE243
        glyphicon_object_align_top = &HE244
        glyphicon_object_align_bottom = &HE245
        glyphicon_object_align_horizontal = &HE246
        glyphicon_object_align_left = &HE247
        glyphicon_object_align_vertical = &HE248
        glyphicon_object_align_right = &HE249
        glyphicon_triangle_right = &HE250
        glyphicon_triangle_left = &HE251
        glyphicon_triangle_bottom = &HE252
        glyphicon_triangle_top = &HE253
        glyphicon_console = &HE254
        glyphicon_superscript = &HE255
        glyphicon_subscript = &HE256
        glyphicon_menu_left = &HE257
        glyphicon_menu_right = &HE258
        glyphicon_menu_down = &HE259
        ''' <summary>
        ''' The run ends at &amp;HE260. A new member given a code already in use becomes another
        ''' alias rather than a compile error.
        ''' </summary>
        glyphicon_menu_up = &HE260

    End Enum

End Namespace
