' The keys of OpenFormEventArgs.Parameters that the windows and
' their callers use, as they name them.
Namespace FormManager.Enums

    ''' <summary>
    ''' Names of the parameters handed to a window through OpenFormEventArgs.Parameters (used with
    ''' ToString as the dictionary key).
    ''' </summary>
    Public Enum enDefaultParameters
        Azienda
        Context
        DatasetCollection
        Defaults
        Description
        EDP
        Entity
        GUIDP
        GUIDParent
        GridTitle
        GuidApp
        IDItemISA
        Id
        Instance
        ListTitle
        MC
        ManutFilterDesc
        Node
        NodeTree
        ObjectGUID
        ObjectGuidChild
        ObjectToSearch
        PageIndex
        Parent
        ParentEntity
        ParentGUID
        ParentToken
        Parents
        Recordset
        RefreshDocument
        SE
        SelectGUID
        SelectNode
        SelectedGUID
        TabPages
        Title
        Tree
        WinDocPageTitle
        WinDocSubTitle
        WinDocTitle
        guid
        subtitle
        ' Other names of SelectNode and of the window caption (WinDocTitle). The callers use SelectNode and
        ' WinDocTitle, but these stay: a value's ToString is one of its names, chosen from among all the members,
        ' and the machinery program stores the parameters of its open windows under that text (SesManPersistor)
        ' and reads them back at its next start
        EDP_OBJECTGUID = SelectNode
        FORMTITLE = WinDocTitle
        ManTitle = WinDocTitle
        ManutTitolo = WinDocTitle
        MT = WinDocTitle
        ContainerDescription = WinDocTitle
    End Enum

End Namespace
