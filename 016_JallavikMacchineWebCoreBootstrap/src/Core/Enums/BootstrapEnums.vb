' Used by the Bootstrap tags of this part
' and the machinery program's pages. Where a tag writes a member's name as a CSS class,
' underscores become hyphens.
Namespace Core.Enums

    ''' <summary>
    ''' The style of a Bootstrap button: "btn " followed by the member's name (btn_primary gives
    ''' "btn btn-primary"). btn_none adds no style class.
    ''' </summary>
    Public Enum enBsButtonOptions As Byte
        btn_none = 0
        btn_default = 1
        btn_primary = 2
        btn_success = 3
        btn_info = 4
        btn_warning = 5
        btn_danger = 6
        btn_link = 7
        btn_outline = 8
    End Enum

    ''' <summary>
    ''' The size of a Bootstrap button or button group (btn-xs, btn-sm, btn-lg); NOT_SET adds no
    ''' size class.
    ''' </summary>
    Public Enum enBsButtonSizes As Byte
        NOT_SET = 0
        xs_extrasmall = 1
        sm_small = 2
        lg_large = 3
    End Enum

    ''' <summary>
    ''' The context of a Bootstrap alert: "alert " followed by the member's name (alert_danger gives
    ''' "alert alert-danger").
    ''' </summary>
    Public Enum enBsAlertOptions As Byte
        alert_success = 1
        alert_info = 2
        alert_warning = 3
        alert_danger = 4
    End Enum

    ''' <summary>
    ''' The class of a Bootstrap button group div, the member's name: btn-group or
    ''' btn-group-vertical.
    ''' </summary>
    Public Enum enBsDivButtonGroupClass As Byte
        btn_group = 0
        btn_group_vertical = 1
    End Enum

    ''' <summary>
    ''' The class of a Bootstrap container div: container (fixed width) or container-fluid.
    ''' </summary>
    Public Enum enBsDivContainerClass As Byte
        container = 1
        container_fluid = 2
    End Enum

    ''' <summary>
    ''' A Bootstrap column size: the high four bits give the breakpoint (16 col-, 32 col-sm-, 48
    ''' col-md-, 64 col-lg-, 80 col-xl-), the low four bits the number of columns.
    ''' </summary>
    Public Enum enBsColSize As Byte
        col_1 = 17
        col_2 = 18
        col_3 = 19
        col_4 = 20
        col_5 = 21
        col_6 = 22
        col_7 = 23
        col_8 = 24
        col_9 = 25
        col_10 = 26
        col_11 = 27
        col_12 = 28
        col_sm_1 = 33
        col_sm_2 = 34
        col_sm_3 = 35
        col_sm_4 = 36
        col_sm_5 = 37
        col_sm_6 = 38
        col_sm_7 = 39
        col_sm_8 = 40
        col_sm_9 = 41
        col_sm_10 = 42
        col_sm_11 = 43
        col_sm_12 = 44
        col_md_1 = 49
        col_md_2 = 50
        col_md_3 = 51
        col_md_4 = 52
        col_md_5 = 53
        col_md_6 = 54
        col_md_7 = 55
        col_md_8 = 56
        col_md_9 = 57
        col_md_10 = 58
        col_md_11 = 59
        col_md_12 = 60
        col_lg_1 = 65
        col_lg_2 = 66
        col_lg_3 = 67
        col_lg_4 = 68
        col_lg_5 = 69
        col_lg_6 = 70
        col_lg_7 = 71
        col_lg_8 = 72
        col_lg_9 = 73
        col_lg_10 = 74
        col_lg_11 = 75
        col_lg_12 = 76
        col_xl_1 = 81
        col_xl_2 = 82
        col_xl_3 = 83
        col_xl_4 = 84
        col_xl_5 = 85
        col_xl_6 = 86
        col_xl_7 = 87
        col_xl_8 = 88
        col_xl_9 = 89
        col_xl_10 = 90
        col_xl_11 = 91
        col_xl_12 = 92
    End Enum

End Namespace
