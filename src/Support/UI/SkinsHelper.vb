' Maps the skin currently active in the DevExpress default look-and-feel to fixed RGB colors for
' buttons, forms, grids, group panels, highlighted items, progress bars and tooltips. The shared
' constructor calls ReloadSkin once. ReloadSkin checks the active skin name against the list that
' GetAcceptedSkins builds, substitutes "Windows XP" when the XP theme flag is on, and caches the
' result in the shared _skinName field. Every skin-dependent color property reads only that cached
' name through a Select Case, so after the application switches skins, ReloadSkin must be called
' again or the properties keep answering for the old skin. Names with no Case of their own fall to
' a per-property default, most often white. The helper functions near the end return constant
' colors that do not depend on the skin.
Imports DevExpress.LookAndFeel

Namespace Support.UI

    ''' <summary>
    ''' All state lives in the one shared field _skinName. Every caller in the process therefore
    ''' sees the same cached skin, and a ReloadSkin call from any place changes the colors that
    ''' every other caller receives from then on.
    ''' </summary>
    Public NotInheritable Class SkinsHelper

#Region "Constructor"
        ''' <summary>
        ''' Runs once, before the first access to any shared member, so the first color read already
        ''' reflects the skin active at that moment. If ReloadSkin throws here, the runtime wraps
        ''' the ArgumentException in a TypeInitializationException. Later accesses to the class keep
        ''' failing and do not retry the check, so the active skin must be an accepted one before
        ''' anything touches this class.
        ''' </summary>
        Shared Sub New()
            ReloadSkin()
        End Sub
#End Region

        ''' <summary>
        ''' Re-reads the active skin from UserLookAndFeel.Default and stores it in _skinName. Call
        ''' it after changing the application's skin so that later property reads follow the change.
        ''' Validation happens before the XP-theme substitution, so the underlying skin name must be
        ''' in the accepted list even when the XP theme is on. When the check fails, the throw comes
        ''' before the assignment, so _skinName keeps whatever value it held before the call.
        ''' </summary>
        Public Shared Sub ReloadSkin()
            ' Captured into a local because the XP-theme branch below may replace the value before
            ' it is stored, while the validation must see the real skin name.
            Dim skinname = UserLookAndFeel.Default.ActiveSkinName
            ' GetAcceptedSkins builds and sorts a fresh 35-name list on every call. Contains
            ' compares with the default string equality, which is exact and case-sensitive, so a
            ' name differing only in letter case, such as "caramel", is rejected.
            If Not GetAcceptedSkins().Contains(skinname) Then
                ' The message text is fixed and does not include the rejected name. A caller that
                ' needs the name for logging must read ActiveSkinName itself before or after the
                ' call.
                Throw New ArgumentException("SkinHelper.ReloadShin: Unable to determine Skin from the given SkinName parameter.")
            End If
            ' With the XP theme flag set, the properties key on "Windows XP" instead of the skin
            ' name. That name is not in the accepted list. Only GridBorder, HighlightedText and
            ' GridColumnText have a case for it, so every other property returns its fallback
            ' while the XP theme is on.
            If UserLookAndFeel.Default.UseWindowsXPTheme Then
                skinname = "Windows XP"
            End If
            ' Example: with Caramel active and the XP flag off, this stores "Caramel" and Button1
            ' then returns (230, 225, 208). With the same skin and the flag on, this stores
            ' "Windows XP" and Button1 returns the white fallback (255, 255, 255).
            _skinName = skinname
        End Sub

        ''' <summary>
        ''' Cached key for every skin-dependent color property. Its initializer is replaced when the
        ''' shared constructor runs ReloadSkin. After that it changes only through ReloadSkin, so it
        ''' always holds either one of the accepted names or "Windows XP".
        ''' </summary>
        Private Shared _skinName As String = String.Empty

#Region "Accepted Skins"
        ''' <summary>
        ''' Use this to get a sorted list of Skins we currently use.
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property AcceptedSkinsList As List(Of String) 'this is for dropdowns, etc... which skins to include.
            Get
                ' Returns a new list on each read, sorted alphabetically. A caller may add, remove
                ' or reorder items for a dropdown without affecting other callers or the check in
                ' ReloadSkin. The list includes "DevExpress Style", which passes validation, but
                ' only HighlightedItem and ToolTipBackColor give it a color of its own.
                Return GetAcceptedSkins()
            End Get
        End Property
#End Region

#Region "Colors"

        ''' <summary>
        ''' Does: Returns the border color to use around buttons
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If you need to add the skin name follow-up call the notice developer line</remarks>
        Public Shared ReadOnly Property Button1 As Color
            Get
                ' Each Case compares _skinName with one literal, and the first match returns; a
                ' name listed twice would leave its later case unreachable. Example: with "Dark
                ' Side" cached, this returns (220, 220, 220), the same value as Black and Pumpkin.
                ' FromArgb with three arguments produces a fully opaque color. The qualified
                ' System.Drawing.Color used further down is the same type as Color.
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(230, 225, 208)
                    Case "Money Twins" : Return Color.FromArgb(227, 241, 254)
                    Case "Lilian" : Return Color.FromArgb(233, 235, 243)
                    Case "The Asphalt World" : Return Color.FromArgb(250, 250, 250)
                    Case "iMaginary" : Return Color.FromArgb(230, 241, 252)
                    Case "Black" : Return Color.FromArgb(220, 220, 220)
                    Case "Blue" : Return Color.FromArgb(208, 235, 250)
                    Case "Coffee" : Return Color.FromArgb(236, 230, 213)
                    Case "Liquid Sky" : Return Color.FromArgb(223, 246, 255)
                    Case "London Liquid Sky" : Return Color.FromArgb(233, 237, 241)
                    Case "Glass Oceans" : Return Color.FromArgb(87, 201, 255)
                    Case "Stardust" : Return Color.FromArgb(252, 252, 254)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(230, 238, 249)
                    Case "Valentine" : Return Color.FromArgb(242, 230, 236)
                    Case "McSkin" : Return Color.FromArgb(156, 193, 230)
                    Case "Office 2007 Blue" : Return Color.FromArgb(234, 241, 251)
                    Case "Office 2007 Black" : Return Color.FromArgb(228, 228, 228)
                    Case "Office 2007 Silver" : Return Color.FromArgb(235, 235, 235)
                    Case "Office 2007 Green" : Return Color.FromArgb(222, 233, 227)
                    Case "Office 2007 Pink" : Return Color.FromArgb(238, 222, 226)
                    Case "Pumpkin" : Return Color.FromArgb(220, 220, 220)
                    Case "Summer 2008" : Return Color.FromArgb(220, 235, 255)
                    Case "Dark Side" : Return Color.FromArgb(220, 220, 220)
                    Case "Springtime" : Return Color.FromArgb(219, 245, 202)
                    Case "Foggy" : Return Color.FromArgb(199, 202, 212)
                    Case "Seven" : Return Color.FromArgb(239, 238, 238)
                    Case "Seven Classic" : Return Color.FromArgb(239, 238, 238)
                    Case "Darkroom" : Return Color.FromArgb(180, 180, 180)
                    Case "High Contrast" : Return Color.FromArgb(0, 0, 0)
                    Case "Sharp" : Return Color.FromArgb(98, 109, 119)
                    Case "Sharp Plus" : Return Color.FromArgb(85, 88, 106)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(225, 237, 250)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(179, 179, 179)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(247, 250, 252)
                    ' Reached only for "Windows XP" and "DevExpress Style", the two names
                    ' ReloadSkin can store that this Select has no case for. Both get white. A
                    ' skin newly added to GetAcceptedSkins without a case here would land here as
                    ' well.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Does: Returns the background color to use inside buttons
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If you need to add the skin name follow-up call the notice developer line</remarks>
        Public Shared ReadOnly Property Button2 As Color
            Get
                ' Lists the same skins as Button1, so a skin added there needs a case here too, or
                ' it falls to white for the background while keeping a tinted border. High
                ' Contrast, Sharp and Sharp Plus return the same value in both properties; for
                ' example, Sharp is (98, 109, 119) here and in Button1.
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(221, 210, 186)
                    Case "Money Twins" : Return Color.FromArgb(152, 185, 230)
                    Case "Lilian" : Return Color.FromArgb(164, 203, 232)
                    Case "The Asphalt World" : Return Color.FromArgb(216, 216, 216)
                    Case "iMaginary" : Return Color.FromArgb(161, 212, 251)
                    Case "Black" : Return Color.FromArgb(189, 189, 189)
                    Case "Blue" : Return Color.FromArgb(174, 214, 243)
                    Case "Coffee" : Return Color.FromArgb(229, 223, 206)
                    Case "Liquid Sky" : Return Color.FromArgb(153, 212, 248)
                    Case "London Liquid Sky" : Return Color.FromArgb(167, 181, 201)
                    Case "Glass Oceans" : Return Color.FromArgb(23, 165, 242)
                    Case "Stardust" : Return Color.FromArgb(154, 170, 212)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(192, 213, 242)
                    Case "Valentine" : Return Color.FromArgb(225, 200, 213)
                    Case "McSkin" : Return Color.FromArgb(114, 175, 232)
                    Case "Office 2007 Blue" : Return Color.FromArgb(194, 215, 242)
                    Case "Office 2007 Black" : Return Color.FromArgb(198, 198, 198)
                    Case "Office 2007 Silver" : Return Color.FromArgb(214, 214, 214)
                    Case "Office 2007 Green" : Return Color.FromArgb(181, 207, 190)
                    Case "Office 2007 Pink" : Return Color.FromArgb(208, 182, 188)
                    Case "Pumpkin" : Return Color.FromArgb(189, 189, 189)
                    Case "Summer 2008" : Return Color.FromArgb(189, 218, 255)
                    Case "Dark Side" : Return Color.FromArgb(189, 189, 189)
                    Case "Springtime" : Return Color.FromArgb(198, 224, 181)
                    Case "Foggy" : Return Color.FromArgb(178, 181, 194)
                    Case "Seven" : Return Color.FromArgb(214, 214, 214)
                    Case "Seven Classic" : Return Color.FromArgb(214, 214, 214)
                    Case "Darkroom" : Return Color.FromArgb(80, 80, 80)
                    Case "High Contrast" : Return Color.FromArgb(0, 0, 0)
                    Case "Sharp" : Return Color.FromArgb(98, 109, 119)
                    Case "Sharp Plus" : Return Color.FromArgb(85, 88, 106)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(209, 224, 238)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(159, 160, 159)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(240, 242, 245)
                    ' Same fallback as Button1: "Windows XP" and "DevExpress Style" reach this
                    ' branch and get white.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Does: returns the color of the glow around buttons when hovered over
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If you need to add the skin name follow-up call the notice developer line</remarks>
        Public Shared ReadOnly Property ButtonHighlight1 As Color
            Get
                ' Many skins share (255, 239, 166) here, including Caramel, Liquid Sky, London
                ' Liquid Sky, Xmas 2008 Blue and Valentine. Pumpkin and Dark Side share (255, 207,
                ' 39), and Seven and Seven Classic share (229, 244, 253). Changing one of these
                ' shared values does not change the others, because each Case carries its own
                ' literal.
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(255, 239, 166)
                    Case "Money Twins" : Return Color.FromArgb(227, 241, 254)
                    Case "Lilian" : Return Color.FromArgb(231, 215, 230)
                    Case "The Asphalt World" : Return Color.FromArgb(250, 250, 250)
                    Case "iMaginary" : Return Color.FromArgb(212, 242, 208)
                    Case "Black" : Return Color.FromArgb(198, 231, 252)
                    Case "Blue" : Return Color.FromArgb(237, 249, 255)
                    Case "Coffee" : Return Color.FromArgb(255, 252, 233)
                    Case "Liquid Sky" : Return Color.FromArgb(255, 239, 166)
                    Case "London Liquid Sky" : Return Color.FromArgb(255, 239, 166)
                    Case "Glass Oceans" : Return Color.FromArgb(49, 230, 255)
                    Case "Stardust" : Return Color.FromArgb(240, 247, 254)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(255, 239, 166)
                    Case "Valentine" : Return Color.FromArgb(255, 239, 166)
                    Case "McSkin" : Return Color.FromArgb(244, 244, 244)
                    Case "Office 2007 Blue" : Return Color.FromArgb(255, 239, 166)
                    Case "Office 2007 Black" : Return Color.FromArgb(255, 239, 166)
                    Case "Office 2007 Silver" : Return Color.FromArgb(255, 239, 166)
                    Case "Office 2007 Green" : Return Color.FromArgb(255, 239, 166)
                    Case "Office 2007 Pink" : Return Color.FromArgb(255, 239, 166)
                    Case "Pumpkin" : Return Color.FromArgb(255, 207, 39)
                    Case "Summer 2008" : Return Color.FromArgb(248, 217, 126)
                    Case "Dark Side" : Return Color.FromArgb(255, 207, 39)
                    Case "Springtime" : Return Color.FromArgb(250, 219, 130)
                    Case "Foggy" : Return Color.FromArgb(224, 226, 233)
                    Case "Seven" : Return Color.FromArgb(229, 244, 253)
                    Case "Seven Classic" : Return Color.FromArgb(229, 244, 253)
                    Case "Darkroom" : Return Color.FromArgb(112, 112, 112)
                    Case "High Contrast" : Return Color.FromArgb(31, 0, 31)
                    Case "Sharp" : Return Color.FromArgb(124, 128, 147)
                    Case "Sharp Plus" : Return Color.FromArgb(124, 128, 147)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(247, 233, 175)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(247, 233, 175)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(247, 233, 175)
                    ' Reached only for "Windows XP" and "DevExpress Style", which get white like
                    ' the other button properties.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Does: returns the color of the glow around buttons when hovered over
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If you need to add the skin name follow-up call the notice developer line</remarks>
        Public Shared ReadOnly Property ButtonHighlight2 As Color
            Get
                ' Every skin that returns (255, 239, 166) from ButtonHighlight1 returns (255, 185,
                ' 58) here, so the two glow properties group skins in the same way. Sharp and
                ' Sharp Plus return (124, 128, 147) in both, and the three Office 2010 names share
                ' (247, 225, 140).
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(255, 185, 58)
                    Case "Money Twins" : Return Color.FromArgb(163, 201, 251)
                    Case "Lilian" : Return Color.FromArgb(208, 176, 206)
                    Case "The Asphalt World" : Return Color.FromArgb(216, 216, 216)
                    Case "iMaginary" : Return Color.FromArgb(140, 228, 102)
                    Case "Black" : Return Color.FromArgb(144, 203, 245)
                    Case "Blue" : Return Color.FromArgb(212, 237, 251)
                    Case "Coffee" : Return Color.FromArgb(228, 221, 202)
                    Case "Liquid Sky" : Return Color.FromArgb(255, 185, 58)
                    Case "London Liquid Sky" : Return Color.FromArgb(255, 185, 58)
                    Case "Glass Oceans" : Return Color.FromArgb(0, 191, 255)
                    Case "Stardust" : Return Color.FromArgb(172, 209, 251)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(255, 185, 58)
                    Case "Valentine" : Return Color.FromArgb(255, 185, 58)
                    Case "McSkin" : Return Color.FromArgb(205, 205, 205)
                    Case "Office 2007 Blue" : Return Color.FromArgb(255, 185, 58)
                    Case "Office 2007 Black" : Return Color.FromArgb(255, 185, 58)
                    Case "Office 2007 Silver" : Return Color.FromArgb(255, 185, 58)
                    Case "Office 2007 Green" : Return Color.FromArgb(255, 185, 58)
                    Case "Office 2007 Pink" : Return Color.FromArgb(255, 185, 58)
                    Case "Pumpkin" : Return Color.FromArgb(253, 189, 9)
                    Case "Summer 2008" : Return Color.FromArgb(244, 197, 63)
                    Case "Dark Side" : Return Color.FromArgb(253, 189, 9)
                    Case "Springtime" : Return Color.FromArgb(242, 174, 60)
                    Case "Foggy" : Return Color.FromArgb(210, 213, 221)
                    Case "Seven" : Return Color.FromArgb(177, 223, 248)
                    Case "Seven Classic" : Return Color.FromArgb(177, 223, 248)
                    Case "Darkroom" : Return Color.FromArgb(86, 86, 86)
                    Case "High Contrast" : Return Color.FromArgb(31, 0, 31)
                    Case "Sharp" : Return Color.FromArgb(124, 128, 147)
                    Case "Sharp Plus" : Return Color.FromArgb(124, 128, 147)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(247, 225, 140)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(247, 225, 140)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(247, 225, 140)
                    ' Again reached only for "Windows XP" and "DevExpress Style"; both get white.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Does: returns the color used for form backgrounds.
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If you need to add the skin name follow-up call the notice developer line</remarks>
        Public Shared ReadOnly Property FormBackColor As Color
            Get
                ' Seven and Seven Classic differ here, (227, 239, 255) versus (241, 241, 241).
                ' This is the only property where they differ; in every other property they return
                ' the same value. For the three Office 2010 names, Springtime and Office 2007
                ' Black, this property returns exactly the same colors as GridPanel.
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(247, 245, 241)
                    Case "Money Twins" : Return Color.FromArgb(227, 241, 254)
                    Case "Lilian" : Return Color.FromArgb(249, 249, 251)
                    Case "The Asphalt World" : Return Color.FromArgb(253, 253, 253)
                    Case "iMaginary" : Return Color.FromArgb(250, 250, 250)
                    Case "Black" : Return Color.FromArgb(230, 230, 230)
                    Case "Blue" : Return Color.FromArgb(227, 239, 255)
                    Case "Coffee" : Return Color.FromArgb(254, 254, 252)
                    Case "Liquid Sky" : Return Color.FromArgb(250, 253, 255)
                    Case "London Liquid Sky" : Return Color.FromArgb(248, 250, 252)
                    Case "Glass Oceans" : Return Color.FromArgb(247, 253, 255)
                    Case "Stardust" : Return Color.FromArgb(252, 251, 253)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(227, 239, 255)
                    Case "Valentine" : Return Color.FromArgb(255, 234, 234)
                    Case "McSkin" : Return Color.FromArgb(232, 232, 239)
                    Case "Office 2007 Blue" : Return Color.FromArgb(227, 239, 255)
                    Case "Office 2007 Black" : Return Color.FromArgb(240, 241, 242)
                    Case "Office 2007 Silver" : Return Color.FromArgb(240, 241, 242)
                    Case "Office 2007 Green" : Return Color.FromArgb(222, 239, 229)
                    Case "Office 2007 Pink" : Return Color.FromArgb(238, 222, 226)
                    Case "Pumpkin" : Return Color.FromArgb(133, 133, 133)
                    Case "Summer 2008" : Return Color.FromArgb(248, 239, 216)
                    Case "Dark Side" : Return Color.FromArgb(133, 133, 133)
                    Case "Springtime" : Return Color.FromArgb(224, 250, 207)
                    Case "Foggy" : Return Color.FromArgb(229, 230, 236)
                    Case "Seven" : Return Color.FromArgb(227, 239, 255)
                    Case "Seven Classic" : Return Color.FromArgb(241, 241, 241)
                    Case "Darkroom" : Return Color.FromArgb(45, 45, 45)
                    Case "High Contrast" : Return Color.FromArgb(0, 0, 0)
                    Case "Sharp" : Return Color.FromArgb(70, 73, 88)
                    Case "Sharp Plus" : Return Color.FromArgb(70, 73, 88)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(207, 221, 238)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(131, 131, 131)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(233, 237, 241)
                    ' "Windows XP" and "DevExpress Style" end here with white forms.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <remarks>If you need to add the skin name follow-up call the notice developer line</remarks>
        Public Shared ReadOnly Property GridBorder As Color
            Get
                ' Besides HighlightedText and GridColumnText, this is the only property with a
                ' "Windows XP" case. With the XP theme on, a grid border therefore comes out black
                ' (0, 0, 0) instead of the white fallback. Pumpkin, Dark Side and Darkroom also
                ' give black borders.
                Select Case _skinName
                    Case "Windows XP" : Return Color.FromArgb(0, 0, 0)
                    Case "Caramel" : Return Color.FromArgb(191, 179, 169)
                    Case "Money Twins" : Return Color.FromArgb(136, 170, 228)
                    Case "Lilian" : Return Color.FromArgb(146, 155, 196)
                    Case "The Asphalt World" : Return Color.FromArgb(13, 130, 192)
                    Case "iMaginary" : Return Color.FromArgb(167, 167, 167)
                    Case "Black" : Return Color.FromArgb(169, 169, 169)
                    Case "Blue" : Return Color.FromArgb(162, 186, 217)
                    Case "Coffee" : Return Color.FromArgb(140, 127, 93)
                    Case "Liquid Sky" : Return Color.FromArgb(135, 182, 236)
                    Case "London Liquid Sky" : Return Color.FromArgb(141, 161, 185)
                    Case "Glass Oceans" : Return Color.FromArgb(10, 116, 198)
                    Case "Stardust" : Return Color.FromArgb(172, 179, 219)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(101, 147, 207)
                    Case "Valentine" : Return Color.FromArgb(136, 91, 107)
                    Case "McSkin" : Return Color.FromArgb(85, 85, 85)
                    Case "Office 2007 Blue" : Return Color.FromArgb(101, 147, 207)
                    Case "Office 2007 Black" : Return Color.FromArgb(111, 112, 116)
                    Case "Office 2007 Silver" : Return Color.FromArgb(111, 112, 116)
                    Case "Office 2007 Green" : Return Color.FromArgb(97, 130, 108)
                    Case "Office 2007 Pink" : Return Color.FromArgb(147, 114, 122)
                    Case "Pumpkin" : Return Color.FromArgb(0, 0, 0)
                    Case "Summer 2008" : Return Color.FromArgb(101, 147, 207)
                    Case "Dark Side" : Return Color.FromArgb(0, 0, 0)
                    Case "Springtime" : Return Color.FromArgb(150, 176, 133)
                    Case "Foggy" : Return Color.FromArgb(181, 185, 198)
                    Case "Seven" : Return Color.FromArgb(213, 213, 213)
                    Case "Seven Classic" : Return Color.FromArgb(213, 213, 213)
                    Case "Darkroom" : Return Color.FromArgb(0, 0, 0)
                    Case "High Contrast" : Return Color.FromArgb(225, 225, 225)
                    Case "Sharp" : Return Color.FromArgb(170, 172, 186)
                    Case "Sharp Plus" : Return Color.FromArgb(57, 60, 73)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(133, 158, 191)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(106, 106, 106)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(176, 182, 188)
                    ' Only "DevExpress Style" reaches this branch, because "Windows XP" is matched
                    ' by the first Case; it gets white.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Fill for even grid rows, read alongside GridOddRow. Every named skin returns a different
        ''' color here than from GridOddRow. "Windows XP" and "DevExpress Style" have no case in
        ''' either property, so both properties give them white and their even and odd rows look
        ''' alike.
        ''' </summary>
        Public Shared ReadOnly Property GridEvenRow As Color
            Get
                ' Example: Xmas 2008 Blue, Summer 2008, Springtime, Seven and Seven Classic all
                ' return (242, 248, 255), so switching among these skins leaves even rows
                ' unchanged. London Liquid Sky and Liquid Sky likewise share (255, 247, 229).
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(225, 241, 255)
                    Case "Money Twins" : Return Color.FromArgb(224, 238, 251)
                    Case "Lilian" : Return Color.FromArgb(245, 236, 245)
                    Case "The Asphalt World" : Return Color.FromArgb(240, 240, 240)
                    Case "iMaginary" : Return Color.FromArgb(240, 255, 228)
                    Case "Black" : Return Color.FromArgb(255, 247, 236)
                    Case "Blue" : Return Color.FromArgb(252, 246, 254)
                    Case "Coffee" : Return Color.FromArgb(232, 226, 209)
                    Case "Liquid Sky" : Return Color.FromArgb(255, 247, 229)
                    Case "London Liquid Sky" : Return Color.FromArgb(255, 247, 229)
                    Case "Glass Oceans" : Return Color.FromArgb(213, 240, 254)
                    Case "Stardust" : Return Color.FromArgb(203, 212, 233)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(242, 248, 255)
                    Case "Valentine" : Return Color.FromArgb(255, 242, 242)
                    Case "McSkin" : Return Color.FromArgb(237, 243, 254)
                    Case "Office 2007 Blue" : Return Color.FromArgb(242, 248, 255)
                    Case "Office 2007 Black" : Return Color.FromArgb(238, 240, 243)
                    Case "Office 2007 Silver" : Return Color.FromArgb(238, 240, 243)
                    Case "Office 2007 Green" : Return Color.FromArgb(241, 247, 244)
                    Case "Office 2007 Pink" : Return Color.FromArgb(249, 244, 246)
                    Case "Pumpkin" : Return Color.FromArgb(235, 233, 237)
                    Case "Summer 2008" : Return Color.FromArgb(242, 248, 255)
                    Case "Dark Side" : Return Color.FromArgb(235, 233, 237)
                    Case "Springtime" : Return Color.FromArgb(242, 248, 255)
                    Case "Foggy" : Return Color.FromArgb(235, 242, 250)
                    Case "Seven" : Return Color.FromArgb(242, 248, 255)
                    Case "Seven Classic" : Return Color.FromArgb(242, 248, 255)
                    Case "Darkroom" : Return Color.FromArgb(65, 65, 72)
                    Case "High Contrast" : Return Color.FromArgb(64, 64, 64)
                    Case "Sharp" : Return Color.FromArgb(235, 242, 255)
                    Case "Sharp Plus" : Return Color.FromArgb(73, 69, 87)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(242, 246, 251)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(242, 246, 251)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(242, 246, 251)
                    ' Reached for "Windows XP" and "DevExpress Style"; white here matches
                    ' GridOddRow's fallback.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Twelve named skins return plain white here, the same value as the fallback: Xmas 2008
        ''' Blue, Valentine, McSkin, the five Office 2007 names, Pumpkin, Summer 2008, Dark Side and
        ''' Springtime. For those skins, alternate rows differ only through GridEvenRow.
        ''' </summary>
        Public Shared ReadOnly Property GridOddRow As Color
            Get
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(253, 242, 213)
                    Case "Money Twins" : Return Color.FromArgb(255, 240, 194)
                    Case "Lilian" : Return Color.FromArgb(223, 241, 252)
                    Case "The Asphalt World" : Return Color.FromArgb(224, 241, 252)
                    Case "iMaginary" : Return Color.FromArgb(223, 240, 252)
                    Case "Black" : Return Color.FromArgb(245, 245, 253)
                    Case "Blue" : Return Color.FromArgb(255, 249, 244)
                    Case "Coffee" : Return Color.FromArgb(248, 244, 233)
                    Case "Liquid Sky" : Return Color.FromArgb(223, 245, 255)
                    Case "London Liquid Sky" : Return Color.FromArgb(248, 249, 251)
                    Case "Glass Oceans" : Return Color.FromArgb(242, 251, 255)
                    Case "Stardust" : Return Color.FromArgb(210, 231, 252)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(255, 255, 255)
                    Case "Valentine" : Return Color.FromArgb(255, 255, 255)
                    Case "McSkin" : Return Color.FromArgb(255, 255, 255)
                    Case "Office 2007 Blue" : Return Color.FromArgb(255, 255, 255)
                    Case "Office 2007 Black" : Return Color.FromArgb(255, 255, 255)
                    Case "Office 2007 Silver" : Return Color.FromArgb(255, 255, 255)
                    Case "Office 2007 Green" : Return Color.FromArgb(255, 255, 255)
                    Case "Office 2007 Pink" : Return Color.FromArgb(255, 255, 255)
                    Case "Pumpkin" : Return Color.FromArgb(255, 255, 255)
                    Case "Summer 2008" : Return Color.FromArgb(255, 255, 255)
                    Case "Dark Side" : Return Color.FromArgb(255, 255, 255)
                    Case "Springtime" : Return Color.FromArgb(255, 255, 255)
                    Case "Foggy" : Return Color.FromArgb(250, 245, 255)
                    Case "Seven" : Return Color.FromArgb(247, 246, 255)
                    Case "Seven Classic" : Return Color.FromArgb(247, 246, 255)
                    Case "Darkroom" : Return Color.FromArgb(70, 65, 65)
                    Case "High Contrast" : Return Color.FromArgb(74, 74, 74)
                    Case "Sharp" : Return Color.FromArgb(255, 242, 253)
                    Case "Sharp Plus" : Return Color.FromArgb(69, 71, 88)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(251, 251, 243)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(251, 251, 243)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(251, 251, 243)
                    ' Reached for "Windows XP" and "DevExpress Style"; combined with GridEvenRow's
                    ' fallback, both row colors are white for these names.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Matches FormBackColor exactly for Springtime (224, 250, 207) and a few other skins, but
        ''' differs for most. For example, Pumpkin gives (82, 82, 82) here and (133, 133, 133) from
        ''' FormBackColor, so code that substitutes one property for the other changes the look
        ''' under that skin.
        ''' </summary>
        Public Shared ReadOnly Property GridPanel As Color
            Get
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(234, 228, 213)
                    Case "Money Twins" : Return Color.FromArgb(229, 240, 255)
                    Case "Lilian" : Return Color.FromArgb(218, 221, 235)
                    Case "The Asphalt World" : Return Color.FromArgb(240, 240, 240)
                    Case "iMaginary" : Return Color.FromArgb(245, 245, 245)
                    Case "Black" : Return Color.FromArgb(231, 240, 240)
                    Case "Blue" : Return Color.FromArgb(232, 233, 242)
                    Case "Coffee" : Return Color.FromArgb(208, 202, 185)
                    Case "Liquid Sky" : Return Color.FromArgb(217, 243, 255)
                    Case "London Liquid Sky" : Return Color.FromArgb(224, 229, 236)
                    Case "Glass Oceans" : Return Color.FromArgb(213, 240, 254)
                    Case "Stardust" : Return Color.FromArgb(233, 237, 247)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(136, 173, 221)
                    Case "Valentine" : Return Color.FromArgb(255, 209, 211)
                    Case "McSkin" : Return Color.FromArgb(232, 232, 232)
                    Case "Office 2007 Blue" : Return Color.FromArgb(227, 239, 255)
                    Case "Office 2007 Black" : Return Color.FromArgb(240, 241, 242)
                    Case "Office 2007 Silver" : Return Color.FromArgb(240, 241, 242)
                    Case "Office 2007 Green" : Return Color.FromArgb(223, 239, 230)
                    Case "Office 2007 Pink" : Return Color.FromArgb(238, 223, 227)
                    Case "Pumpkin" : Return Color.FromArgb(82, 82, 82)
                    Case "Summer 2008" : Return Color.FromArgb(227, 239, 255)
                    Case "Dark Side" : Return Color.FromArgb(82, 82, 82)
                    Case "Springtime" : Return Color.FromArgb(224, 250, 207)
                    Case "Foggy" : Return Color.FromArgb(210, 213, 221)
                    Case "Seven" : Return Color.FromArgb(246, 246, 249)
                    Case "Seven Classic" : Return Color.FromArgb(246, 246, 249)
                    Case "Darkroom" : Return Color.FromArgb(80, 80, 80)
                    Case "High Contrast" : Return Color.FromArgb(0, 0, 0)
                    Case "Sharp" : Return Color.FromArgb(190, 102, 207)
                    Case "Sharp Plus" : Return Color.FromArgb(66, 69, 84)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(207, 221, 238)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(131, 131, 131)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(233, 237, 241)
                    ' "Windows XP" and "DevExpress Style" fall here and get white.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Pumpkin and Dark Side return (82, 82, 82) here, the same as GridPanel, which is why
        ''' GridColumnText gives them white text. Money Twins, Black and Blue return much darker
        ''' values here than from their other panel properties, e.g. Blue is (70, 109, 162).
        ''' </summary>
        Public Shared ReadOnly Property GroupPanelTop As Color
            Get
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(242, 238, 229)
                    Case "Money Twins" : Return Color.FromArgb(77, 170, 255)
                    Case "Lilian" : Return Color.FromArgb(243, 244, 248)
                    Case "The Asphalt World" : Return Color.FromArgb(230, 230, 230)
                    Case "iMaginary" : Return Color.FromArgb(223, 223, 223)
                    Case "Black" : Return Color.FromArgb(79, 79, 79)
                    Case "Blue" : Return Color.FromArgb(70, 109, 162)
                    Case "Coffee" : Return Color.FromArgb(229, 223, 206)
                    Case "Liquid Sky" : Return Color.FromArgb(154, 213, 248)
                    Case "London Liquid Sky" : Return Color.FromArgb(178, 191, 208)
                    Case "Glass Oceans" : Return Color.FromArgb(22, 165, 245)
                    Case "Stardust" : Return Color.FromArgb(207, 215, 234)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(179, 212, 255)
                    Case "Valentine" : Return Color.FromArgb(235, 218, 218)
                    Case "McSkin" : Return Color.FromArgb(209, 209, 209)
                    Case "Office 2007 Blue" : Return Color.FromArgb(195, 222, 255)
                    Case "Office 2007 Black" : Return Color.FromArgb(206, 210, 241)
                    Case "Office 2007 Silver" : Return Color.FromArgb(225, 229, 235)
                    Case "Office 2007 Green" : Return Color.FromArgb(190, 222, 201)
                    Case "Office 2007 Pink" : Return Color.FromArgb(227, 199, 208)
                    Case "Pumpkin" : Return Color.FromArgb(82, 82, 82)
                    Case "Summer 2008" : Return Color.FromArgb(195, 222, 255)
                    Case "Dark Side" : Return Color.FromArgb(82, 82, 82)
                    Case "Springtime" : Return Color.FromArgb(194, 220, 177)
                    Case "Foggy" : Return Color.FromArgb(199, 202, 212)
                    Case "Seven" : Return Color.FromArgb(188, 235, 253)
                    Case "Seven Classic" : Return Color.FromArgb(188, 235, 253)
                    Case "Darkroom" : Return Color.FromArgb(90, 90, 90)
                    Case "High Contrast" : Return Color.FromArgb(0, 0, 0)
                    Case "Sharp" : Return Color.FromArgb(98, 102, 119)
                    Case "Sharp Plus" : Return Color.FromArgb(78, 81, 97)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(207, 221, 238)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(113, 113, 113)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(226, 236, 247)
                    ' Reached only for "Windows XP" and "DevExpress Style", which get white.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.FromArgb(255, 255, 255)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Lists one more name than most properties, "DevExpress Style", which shares London Liquid
        ''' Sky's (255, 214, 159). The fallback is the system highlight color instead of white, so
        ''' under the XP theme this follows the Windows color scheme rather than a fixed value.
        ''' </summary>
        Public Shared ReadOnly Property HighlightedItem As Color
            Get
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(163, 218, 255)
                    Case "Money Twins" : Return Color.FromArgb(80, 139, 208)
                    Case "Lilian" : Return Color.FromArgb(187, 195, 229)
                    Case "The Asphalt World" : Return Color.FromArgb(129, 198, 254)
                    Case "iMaginary" : Return Color.FromArgb(166, 235, 136)
                    Case "Black" : Return Color.FromArgb(255, 207, 99)
                    Case "Blue" : Return Color.FromArgb(255, 207, 99)
                    Case "Coffee" : Return Color.FromArgb(255, 249, 230)
                    Case "Liquid Sky" : Return Color.FromArgb(255, 206, 136)
                    Case "London Liquid Sky" : Return Color.FromArgb(255, 214, 159)
                    Case "DevExpress Style" : Return Color.FromArgb(255, 214, 159)
                    Case "Glass Oceans" : Return Color.FromArgb(0, 212, 255)
                    Case "Stardust" : Return Color.FromArgb(172, 209, 251)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(121, 169, 224)
                    Case "Valentine" : Return Color.FromArgb(230, 100, 100)
                    Case "McSkin" : Return Color.FromArgb(163, 218, 255)
                    Case "Office 2007 Blue" : Return Color.FromArgb(167, 200, 242)
                    Case "Office 2007 Black" : Return Color.FromArgb(177, 222, 247)
                    Case "Office 2007 Silver" : Return Color.FromArgb(177, 222, 247)
                    Case "Office 2007 Green" : Return Color.FromArgb(152, 191, 165)
                    Case "Office 2007 Pink" : Return Color.FromArgb(190, 153, 162)
                    Case "Pumpkin" : Return Color.FromArgb(254, 205, 60)
                    Case "Summer 2008" : Return Color.FromArgb(172, 209, 251)
                    Case "Dark Side" : Return Color.FromArgb(254, 205, 60)
                    Case "Springtime" : Return Color.FromArgb(213, 228, 246)
                    Case "Foggy" : Return Color.FromArgb(225, 235, 252)
                    Case "Seven" : Return Color.FromArgb(220, 238, 247)
                    Case "Seven Classic" : Return Color.FromArgb(220, 238, 247)
                    Case "Darkroom" : Return Color.FromArgb(90, 90, 90)
                    Case "High Contrast" : Return Color.FromArgb(128, 0, 128)
                    Case "Sharp" : Return Color.FromArgb(213, 221, 240)
                    Case "Sharp Plus" : Return Color.FromArgb(91, 94, 114)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(213, 232, 255)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(250, 237, 182)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(226, 236, 247)
                    ' Reached only for "Windows XP", because every accepted name, including
                    ' "DevExpress Style", has a case above.
                    Case Else
                        'default - do not modify this otherwise.
                        Return SystemColors.Highlight
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Text color for highlighted items, with only three explicit names: Money Twins gets
        ''' white, "Windows XP" and Xmas 2008 Blue get the system highlight-text color, and every
        ''' other skin gets black. Example: with Caramel cached, HighlightedItem is (163, 218, 255)
        ''' and this returns black.
        ''' </summary>
        Public Shared ReadOnly Property HighlightedText As Color
            Get
                Select Case _skinName
                    Case "Money Twins" : Return Color.White
                    ' A comma list in a Case matches when _skinName equals any of the listed
                    ' names. Xmas 2008 Blue therefore takes its text color from the Windows
                    ' scheme, even though HighlightedItem gives it a fixed (121, 169, 224)
                    ' background.
                    Case "Windows XP", "Xmas 2008 Blue" : Return SystemColors.HighlightText
                    ' Covers every remaining accepted name and "DevExpress Style". A new skin
                    ' needs no case here unless black text is wrong for its highlight color.
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.Black
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Fill for progress bar chunks. The five Office 2007 names share (39, 166, 20), and
        ''' Pumpkin and Dark Side share (243, 149, 18). Unlike HighlightedItem, this Select has no
        ''' "DevExpress Style" case.
        ''' </summary>
        Public Shared ReadOnly Property ProgressBarChunk As Color
            Get
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(77, 170, 255)
                    Case "Money Twins" : Return Color.FromArgb(81, 147, 230)
                    Case "Lilian" : Return Color.FromArgb(203, 170, 200)
                    Case "The Asphalt World" : Return Color.FromArgb(92, 176, 243)
                    Case "iMaginary" : Return Color.FromArgb(135, 221, 104)
                    Case "Black" : Return Color.FromArgb(58, 184, 31)
                    Case "Blue" : Return Color.FromArgb(48, 175, 25)
                    Case "Coffee" : Return Color.FromArgb(208, 186, 141)
                    Case "Liquid Sky" : Return Color.FromArgb(154, 213, 248)
                    Case "London Liquid Sky" : Return Color.FromArgb(167, 181, 201)
                    Case "Glass Oceans" : Return Color.FromArgb(23, 169, 246)
                    Case "Stardust" : Return Color.FromArgb(158, 174, 214)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(212, 42, 42)
                    Case "Valentine" : Return Color.FromArgb(219, 175, 212)
                    Case "McSkin" : Return Color.FromArgb(77, 170, 255)
                    Case "Office 2007 Blue" : Return Color.FromArgb(39, 166, 20)
                    Case "Office 2007 Black" : Return Color.FromArgb(39, 166, 20)
                    Case "Office 2007 Silver" : Return Color.FromArgb(39, 166, 20)
                    Case "Office 2007 Green" : Return Color.FromArgb(39, 166, 20)
                    Case "Office 2007 Pink" : Return Color.FromArgb(39, 166, 20)
                    Case "Pumpkin" : Return Color.FromArgb(243, 149, 18)
                    Case "Summer 2008" : Return Color.FromArgb(217, 184, 227)
                    Case "Dark Side" : Return Color.FromArgb(243, 149, 18)
                    Case "Springtime" : Return Color.FromArgb(161, 209, 253)
                    Case "Foggy" : Return Color.FromArgb(199, 202, 212)
                    Case "Seven" : Return Color.FromArgb(13, 217, 47)
                    Case "Seven Classic" : Return Color.FromArgb(13, 217, 47)
                    Case "Darkroom" : Return Color.FromArgb(173, 173, 173)
                    Case "High Contrast" : Return Color.FromArgb(0, 128, 0)
                    Case "Sharp" : Return Color.FromArgb(151, 155, 178)
                    Case "Sharp Plus" : Return Color.FromArgb(213, 221, 240)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(166, 206, 238)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(245, 190, 28)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(197, 210, 223)
                    ' Reached for "Windows XP" and "DevExpress Style"; both take the system
                    ' scroll-bar color instead of a fixed RGB value.
                    Case Else
                        'default - do not modify this otherwise.
                        Return SystemColors.ScrollBar
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Includes "DevExpress Style", which shares London Liquid Sky's (220, 225, 233). Pumpkin
        ''' and Dark Side share (180, 180, 180), and High Contrast is (174, 210, 255).
        ''' </summary>
        Public Shared ReadOnly Property ToolTipBackColor As Color
            Get
                Select Case _skinName
                    Case "Caramel" : Return Color.FromArgb(238, 234, 221)
                    Case "Money Twins" : Return Color.FromArgb(215, 232, 249)
                    Case "Lilian" : Return Color.FromArgb(234, 236, 244)
                    Case "The Asphalt World" : Return Color.FromArgb(244, 244, 244)
                    Case "iMaginary" : Return Color.FromArgb(236, 236, 236)
                    Case "Black" : Return Color.FromArgb(211, 213, 223)
                    Case "Blue" : Return Color.FromArgb(211, 224, 242)
                    Case "Coffee" : Return Color.FromArgb(236, 230, 213)
                    Case "Liquid Sky" : Return Color.FromArgb(209, 239, 255)
                    Case "London Liquid Sky" : Return Color.FromArgb(220, 225, 233)
                    Case "DevExpress Style" : Return Color.FromArgb(220, 225, 233)
                    Case "Glass Oceans" : Return Color.FromArgb(200, 237, 255)
                    Case "Stardust" : Return Color.FromArgb(233, 237, 247)
                    Case "Xmas 2008 Blue" : Return Color.FromArgb(223, 237, 255)
                    Case "Valentine" : Return Color.FromArgb(242, 231, 237)
                    Case "McSkin" : Return Color.FromArgb(232, 232, 232)
                    Case "Office 2007 Blue" : Return Color.FromArgb(223, 237, 255)
                    Case "Office 2007 Black" : Return Color.FromArgb(240, 241, 242)
                    Case "Office 2007 Silver" : Return Color.FromArgb(240, 242, 242)
                    Case "Office 2007 Green" : Return Color.FromArgb(218, 236, 225)
                    Case "Office 2007 Pink" : Return Color.FromArgb(236, 217, 222)
                    Case "Pumpkin" : Return Color.FromArgb(180, 180, 180)
                    Case "Summer 2008" : Return Color.FromArgb(225, 238, 255)
                    Case "Dark Side" : Return Color.FromArgb(180, 180, 180)
                    Case "Springtime" : Return Color.FromArgb(240, 255, 229)
                    Case "Foggy" : Return Color.FromArgb(229, 230, 255)
                    Case "Seven" : Return Color.FromArgb(235, 235, 235)
                    Case "Seven Classic" : Return Color.FromArgb(235, 235, 235)
                    Case "Darkroom" : Return Color.FromArgb(182, 182, 182)
                    Case "High Contrast" : Return Color.FromArgb(174, 210, 255)
                    Case "Sharp" : Return Color.FromArgb(230, 230, 242)
                    Case "Sharp Plus" : Return Color.FromArgb(213, 221, 240)
                    Case "Office 2010 Blue" : Return System.Drawing.Color.FromArgb(234, 242, 251)
                    Case "Office 2010 Black" : Return System.Drawing.Color.FromArgb(161, 161, 161)
                    Case "Office 2010 Silver" : Return System.Drawing.Color.FromArgb(226, 231, 237)
                    ' Reached only for "Windows XP", because every accepted name has a case above.
                    ' It returns SystemColors.Info, the system tooltip background.
                    Case Else
                        'default - do not modify this otherwise.
                        Return SystemColors.Info
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Only four names differ from black: Money Twins gets (0, 36, 89), "Windows XP" gets the
        ''' system control-text color, and Pumpkin and Dark Side get white. White suits their (82,
        ''' 82, 82) GridPanel and GroupPanelTop. Every other accepted skin, and "DevExpress Style",
        ''' gets black.
        ''' </summary>
        Public Shared ReadOnly Property GridColumnText As Color
            Get
                Select Case _skinName
                    Case "Money Twins" : Return Color.FromArgb(0, 36, 89)
                    Case "Windows XP" : Return SystemColors.ControlText
                    Case "Pumpkin", "Dark Side" : Return Color.White
                    Case Else
                        'default - do not modify this otherwise.
                        Return Color.Black
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Does not read _skinName, so it stays black under every skin and is unaffected by
        ''' ReloadSkin.
        ''' </summary>
        Public Shared ReadOnly Property DateNavigatorWeekNumbers As Color
            Get
                Return Color.Black
            End Get
        End Property

#Region "Assocated"

        ''' <summary>
        ''' This function and the others below ignore _skinName and return constant colors, so they
        ''' give the same value before and after ReloadSkin and under the XP theme. The four light
        ''' tints share 214 for their lowered channels; here red stays at 255 while green and blue
        ''' drop to 214.
        ''' </summary>
        Public Shared Function LightRed() As Color
            Return Color.FromArgb(255, 214, 214)
        End Function

        ''' <summary>
        ''' Does: Returns the standard light yellow used for Child Checked In
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function LightYellow() As Color
            ' Red and green stay at 255 and only blue drops to 214, following the same pattern as
            ' LightRed and LightGreen.
            Return Color.FromArgb(255, 255, 214)
        End Function

        ''' <summary>
        ''' Green stays at 255 while red and blue drop to 214.
        ''' </summary>
        Public Shared Function LightGreen() As Color
            Return Color.FromArgb(214, 255, 214)
        End Function

        ''' <summary>
        ''' Unlike the other three tints, the middle channel is 244 rather than 214 or 255, so this
        ''' tint is not a plain mirror of LightRed's pattern.
        ''' </summary>
        Public Shared Function LightBlue() As Color
            Return Color.FromArgb(214, 244, 255)
        End Function


        ''' <summary>
        ''' Returns a named fixed color rather than a SystemColors entry, so it does not follow the
        ''' Windows color scheme the way some fallbacks above do. It is the background partner of
        ''' HideSelectionRowText.
        ''' </summary>
        Public Shared Function HideSelectionRow() As System.Drawing.Color
            Return Color.AliceBlue
        End Function

        ''' <summary>
        ''' Navy text for rows drawn with HideSelectionRow's AliceBlue; neither color depends on the
        ''' skin.
        ''' </summary>
        Public Shared Function HideSelectionRowText() As System.Drawing.Color
            Return Color.Navy
        End Function

#End Region

#End Region

#Region "Helper"

        ''' <summary>
        ''' Builds a new 35-name list on each call, so ReloadSkin and AcceptedSkinsList never share
        ''' an instance. A name added here passes the check in ReloadSkin, but every color property
        ''' returns its fallback for it until a matching Case is added to each Select.
        ''' </summary>
        Private Shared Function GetAcceptedSkins() As List(Of String)
            'update this list when you create support for a new skin.
            Dim acceptedSkins As New List(Of String) From {"Caramel", "iMaginary", "Lilian", "Money Twins", "The Asphalt World", "Black", "Blue", "Coffee", "Liquid Sky", "London Liquid Sky", "DevExpress Style", "Glass Oceans", "Stardust", "Xmas 2008 Blue", "Valentine", "McSkin", "Office 2007 Blue", "Office 2007 Black", "Office 2007 Silver", "Office 2007 Green", "Office 2007 Pink", "Pumpkin", "Summer 2008", "Dark Side", "Springtime", "Foggy", "Seven", "Seven Classic", "Darkroom", "High Contrast", "Sharp", "Sharp Plus", "Office 2010 Blue", "Office 2010 Black", "Office 2010 Silver"}
            ' Sorting affects only what AcceptedSkinsList shows, such as dropdown order.
            ' ReloadSkin uses just Contains, for which the order does not matter. The default
            ' comparer follows the current culture, so the order can vary between cultures.
            acceptedSkins.Sort()
            Return acceptedSkins
        End Function

#End Region


    End Class

End Namespace
