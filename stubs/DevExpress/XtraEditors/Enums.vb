' Stand-in for the DevExpress editor enumerations (DevExpress.XtraEditors, .Controls, .Repository).
Namespace DevExpress.XtraEditors

    Public Enum HighlightStyle
        [Default]
        Standard
        Skinned
    End Enum

    Public Enum ImageAlignToText
        None
        LeftCenter
    End Enum

    Public Enum ImageLocation
        [Default]
        MiddleCenter
        MiddleLeft
        MiddleRight
        TopCenter
    End Enum

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
    End Enum

    ''' <summary>
    ''' Only four button kinds exist in this stub. The DevExpress enumeration has many more, such as
    ''' Close, OK, Plus and Search.
    ''' </summary>
    Public Enum ButtonPredefines
        Glyph
        Combo
        DropDown
        Ellipsis
    End Enum

    Public Enum CheckBoxStyle
        [Default]
        SvgToggle2
    End Enum

    Public Enum CheckStyles
        Standard
        Radio

        Style16
        UserDefined
    End Enum

    Public Enum EditValueChangedFiringMode
        [Default]
        Buffered
    End Enum

    Public Enum PictureSizeMode
        Clip
        Stretch
        Zoom
    End Enum

    Public Enum PictureStoreMode
        [Default]
        [Object]
        Image
        ByteArray
    End Enum

    Public Enum ShowDropDown
        Never
        SingleClick
        DoubleClick
    End Enum

    Public Enum StyleIndeterminate
        Grayed
        Unchecked
        Inactive
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Enum ScrollThumbStyle
        Rectangle
        ArrowDownRight
    End Enum

End Namespace
