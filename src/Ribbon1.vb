' Serves as the code behind a custom Office Ribbon tab. Office loads the tab's XML layout from an
' embedded resource through GetCustomUI, then calls the public methods below by the names written
' in that XML: some fetch labels, tips, icons and enabled or pressed states, and others report
' clicks. Almost every click is forwarded to the ThisAddIn instance given to the constructor,
' which holds the lasting settings and readiness flags that the getters read back. Checkbox states
' for the select-similar and chevron commands are kept in private fields of this object instead,
' and are passed as arguments when the matching button is clicked. When a handler changes
' something another control displays, it calls Invalidate with that control's ID so Office asks
' its getters again; this has an effect only after RibbonLoaded has stored the IRibbonUI.
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports InputHelper

''' <summary>
''' COM visibility is needed because Office reaches the callbacks below by name through late
''' binding. Renaming or removing a public method here therefore breaks the XML control that names
''' it, and the compiler gives no error.
''' </summary>
<ComVisible(True)>
Public Class Ribbon1
    Implements IRibbonExtensibility

    ' To allow other routines of ThisAddIn int access to the Ribbon
    Public ribbon As IRibbonUI
    ''' <summary>
    ''' Set once by the constructor and then used by nearly every callback with no null check, so
    ''' this object must be built with a live add-in instance. The ribbon field above stays Nothing
    ''' until RibbonLoaded runs.
    ''' </summary>
    Public addin As ThisAddIn

    ' Transient Ribbon properties that drive functions but are not used to memorize settings
    Private mSelectSimilarLineColor As Boolean = False
    ''' <summary>
    ''' Like the line colour flag above, this starts False. Until the user ticks a checkbox,
    ''' SelectSimilarShapes therefore receives False for every criterion. The values live only as
    ''' long as this Ribbon1 instance.
    ''' </summary>
    Private mSelectSimilarDashStyle As Boolean = False
    Private mSelectSimilarFillColor As Boolean = False
    ''' <summary>
    ''' The chevron options start True, so AdjustChevrons is asked to adjust both angle and altitude
    ''' until the user clears a checkbox.
    ''' </summary>
    Private mAdjustChevronAngles As Boolean = True
    Private mAdjustChevronAltitude As Boolean = True

    ' Make the Ribbon driven by the addin it controls
    Public Sub New(ByVal addinInstance As ThisAddIn)
        ' The stored reference is the only route from Ribbon callbacks to the add-in's commands
        ' and settings.
        addin = addinInstance
    End Sub

    ' Get the Ribbon XML description from included Resource file
    Public Function GetCustomUI(ByVal ribbonID As String) As String _
    Implements IRibbonExtensibility.GetCustomUI
        ' The ribbonID argument is ignored, so the same XML is returned whatever ribbon Office
        ' asks for. The name must equal a manifest resource name, case aside, and must include the
        ' namespace prefix. If no name matches, GetResourceText logs the failure and this returns
        ' Nothing.
        Return GetResourceText("FenroLix.Ribbon1.xml")
    End Function

    ' Mark the Ribbon for the code behind
    Public Sub RibbonLoaded(ByVal ribbon As IRibbonUI)
        ' Office hands over the IRibbonUI here once the custom UI has loaded. Until then the
        ' ribbon field is Nothing and every Invalidate call does nothing, so state changes made
        ' before load refresh no control.
        Me.ribbon = ribbon
    End Sub

    ''' <summary>
    ''' Invalidates the Ribbon
    ''' Invalidation definitions :
    ''' https://docs.microsoft.com/en-us/office/dev/add-ins/reference/object-model/ribbon-objects
    ''' https://docs.microsoft.com/en-us/office/dev/add-ins/develop/customize-the-office-fluent-user-interface?redirectedfrom=MSDN
    ''' </summary>
    Public Sub Invalidate(Optional ByVal controlID As String = Nothing)
        ' Without a stored ribbon the whole call is skipped. With no ID, or an empty one, the
        ' entire Ribbon is invalidated and Office queries every getter again. With an ID, only
        ' that control is refreshed.
        If ribbon IsNot Nothing Then
            If String.IsNullOrEmpty(controlID) Then
                ' Invalidate the whole Ribbon
                If ribbon IsNot Nothing Then ribbon.Invalidate()
            Else
                ' Any exception from InvalidateControl, for instance for an ID the loaded XML does
                ' not define, is logged as an error. It does not propagate into the click handler
                ' that asked for the refresh.
                Try
                    ' Invalidating only one component is enough to update all items
                    If ribbon IsNot Nothing Then ribbon.InvalidateControl(controlID)
                Catch ex As Exception
                    Utilities.Log("Could not invalidate control:" & controlID, Journal.EntryType.Err)
                End Try
            End If
        End If
    End Sub

    ' To set the Ribbon as visible (or not) after the language has been choosen
    Public Function GetTabVisible(ByVal control As IRibbonControl) As Boolean
        ' Returns True without any check, so the tab is shown in every case.
        Return True
    End Function

    ' To set the group 1 as visible or not
    Public Function GetGroup1Visible(ByVal control As IRibbonControl) As Boolean
        ' The group is likewise shown unconditionally.
        Return True
    End Function

    ' Manage avoiding blur images in the Ribbon
    Public Function GetCommandsIcon(control As IRibbonControl) As Bitmap

        ' Get the appropriate icon, depending on screen resolution and icon type (small, large)
        Dim idealSize As Integer = IdealIconSize(control)
        ' IdealIconSize yields 16, 20, 24, 32, 40, 48 or 64. Only 64 is above 56, so the 64-pixel
        ' table is tried first only in the highest-dpi band for large controls. For example, a
        ' large control at 144 dpi gets 48 and is served the 32-pixel bitmap first, while the same
        ' control at 192 dpi gets 64 and is served the 64-pixel bitmap first.
        Dim idealImg As Bitmap = Nothing
        If idealSize <= 56 Then
            idealImg = GetCommandIcon32(control.Id)
        Else
            idealImg = GetCommandIcon64(control.Id)
        End If

        ' Fail safe (The needed size may not be available)
        If IsNothing(idealImg) Then
            ' When the preferred size has no entry, the other table is tried for the same ID. If
            ' neither table lists the ID, Nothing is returned to Office for that control.
            If idealSize <= 56 Then
                idealImg = GetCommandIcon64(control.Id)
            Else
                idealImg = GetCommandIcon32(control.Id)
            End If
        End If

        Return idealImg
    End Function

    ' List all icon according to ID of the command
    ' Icons are in the resource file
    Function GetCommandIcon64(ByVal controlID As String) As Bitmap

        ' Maps a control ID to its 64-pixel resource bitmap. Each ID must match the XML exactly,
        ' including suffixes such as __btn. The case list is kept parallel to GetCommandIcon32, so
        ' the fallback in GetCommandsIcon finds the other size of the same picture.
        Dim img As Bitmap = Nothing

        Select Case controlID
            Case "AdjustBulletsButtonLarge__btn"
                img = My.Resources.adjust_bullets_64
            Case "ColorBoldedTextButtonLarge__btn"
                img = My.Resources.color_bolded_text_64
            Case "DecreaseMarginsButton"
                img = My.Resources.decrease_margins_64
            Case "IncreaseMarginsButton"
                img = My.Resources.increase_margins_64
            Case "RejoinTextButton"
                img = My.Resources.rejoin_text_64
            Case "DisjoinTextButton"
                img = My.Resources.disjoin_text_64
            Case "ExtendToTopButton"
                img = My.Resources.extend_top_64
            Case "ExtendToStartLeftButton"
                img = My.Resources.extend_left_64
            Case "ExtendToBottomEndButton"
                img = My.Resources.extend_bottom_64
            Case "ExtendToRightEndButton"
                img = My.Resources.extend_right_64
            Case "MakeLineHorizontalButton"
                img = My.Resources.make_line_horizontal_64
            Case "MakeLineVerticalButton"
                img = My.Resources.make_line_vertical_64
            Case "ReplaceByDotsButton"
                img = My.Resources.replace_text_64
            Case "AdjustToTextButtonLarge"
                img = My.Resources.resize_to_text_64
            Case "MakeSameSizeButtonLarge"
                img = My.Resources.make_same_size_64
            Case "SwitchTextButton"
                img = My.Resources.switch_text_64
            Case "TextToFlagButton"
                img = My.Resources.text_to_flag_64
            Case "SwithPositionButtonLarge"
                img = My.Resources.switch_positions_64
            Case "TitlesToBulletsButtonLarge"
                img = My.Resources.bullets_to_slides_64
            Case "BulletsToTitlesButtonLarge"
                img = My.Resources.titles_to_bullets_64
            Case "MenuMultiSlidesLarge"
                img = My.Resources.multi_slides_64
            Case "InsertTrackerButton"
                img = My.Resources.insert_title_tracker_64
            Case "InsertAboveTitleTrackerButton"
                img = My.Resources.insert_above_title_tracker_64
            Case "InsertBreadcrumbButton"
                img = My.Resources.insert_breadcrumb_64
            Case "InsertSourceButton"
                img = My.Resources.insert_source_64
            Case "InsertFootnoteButton"
                img = My.Resources.insert_footnote_64
            Case "InsertLegendButton"
                ' This ID, LogInOffButton and every unlisted ID map to Nothing in both tables, so
                ' GetCommandsIcon returns Nothing for them even after its fallback.
                img = Nothing
            Case "InsertPageNumberButton"
                img = My.Resources.insert_page_number_64
            Case "SendToBackUpButton"
                img = My.Resources.send_to_backup_64
            Case "CopyDataToTable"
                img = My.Resources.copy_data_for_Excel_64
            Case "PasteDataFromTable"
                img = My.Resources.paste_data_from_Excel_64
            Case "CreateShapesTabbleButtonLarge"
                img = My.Resources.insert_shapetable_64
            Case "UsLanguageButton"
                img = My.Resources.language_US_English_64
            Case "FrenchLanguageButton"
                img = My.Resources.language_French_64
            Case "GermanLanguageButton"
                img = My.Resources.language_German_64
            Case "SpanishLanguageButton"
                img = My.Resources.language_Spanish_64
            Case "ItalianLanguageButton"
                img = My.Resources.language_Italian_64
            Case "MenuUsualBlocksLarge"
                img = My.Resources.insert_usual_blocks_64
            Case "NextMoonButton"
                img = My.Resources.next_moon_64
            Case "PasteOnSlidesButtonLarge"
                img = My.Resources.paste_to_slides_64
            Case "DeleteOnSlidesButtonLarge"
                img = My.Resources.delete_on_slides_64
            Case "EarmarkForDeletionButtonLarge"
                img = My.Resources.mark_for_deletion_on_slides_64
            Case "SelectSimilarButton__btn"
                img = My.Resources.select_similar_shapes_64
            Case "CopyVerticalSpaceButton"
                img = My.Resources.copyer_vertical_space_64
            Case "PasteVerticalSpaceButton"
                img = My.Resources.paste_vertical_space_64
            Case "CopyHorizontalSpaceButton"
                img = My.Resources.copy_horizontal_space_64
            Case "PasteHorizontalSpaceButton"
                img = My.Resources.paste_horizontal_space_64
            Case "CopyPositionButton"
                img = My.Resources.copy_location_64
            Case "PastePositionButton"
                img = My.Resources.paste_location_64
            Case "AdjustChevronsButtonBtn"
                img = My.Resources.adjust_chevrons_64
            Case "InsertStickerButton"
                img = My.Resources.insert_sticker_64
            Case "GalleryUsualShapesLarge"
                img = My.Resources.insert_usual_shape_64
            Case "MyCustomOfficeMenu"
                img = My.Resources.lighting_64
            Case "LogInOffButton"
                img = Nothing
            Case "DecreaseParagraphSpacingButton"
                img = My.Resources.decrease_paragraph_spacing_64
            Case "IncreaseParagraphSpacingButton"
                img = My.Resources.increase_paragraph_spacing_64
            Case Else
                img = Nothing
        End Select

        Return img

    End Function

    ' List all icon according to ID of the command
    ' Icons are in the resource file
    Function GetCommandIcon32(ByVal controlID As String) As Bitmap

        ' Mirrors GetCommandIcon64 with the 32-pixel resources. A new icon needs a case in both
        ' tables, or it shows at only one size on every screen.
        Dim img As Bitmap = Nothing

        Select Case controlID
            Case "AdjustBulletsButtonLarge__btn"
                img = My.Resources.adjust_bullets_32
            Case "ColorBoldedTextButtonLarge__btn"
                img = My.Resources.color_bolded_text_32
            Case "DecreaseMarginsButton"
                img = My.Resources.decrease_margins_32
            Case "IncreaseMarginsButton"
                img = My.Resources.increase_margins_32
            Case "RejoinTextButton"
                img = My.Resources.rejoin_text_32
            Case "DisjoinTextButton"
                img = My.Resources.disjoin_text_32
            Case "ExtendToTopButton"
                img = My.Resources.extend_top_32
            Case "ExtendToStartLeftButton"
                img = My.Resources.extend_left_32
            Case "ExtendToBottomEndButton"
                img = My.Resources.extend_bottom_32
            Case "ExtendToRightEndButton"
                img = My.Resources.extend_right_32
            Case "MakeLineHorizontalButton"
                img = My.Resources.make_line_horizontal_32
            Case "MakeLineVerticalButton"
                img = My.Resources.make_line_vertical_32
            Case "ReplaceByDotsButton"
                img = My.Resources.replace_text_32
            Case "AdjustToTextButtonLarge"
                img = My.Resources.resize_to_text_32
            Case "MakeSameSizeButtonLarge"
                img = My.Resources.make_same_size_32
            Case "SwitchTextButton"
                img = My.Resources.switch_text_32
            Case "TextToFlagButton"
                img = My.Resources.text_to_flag_32
            Case "SwithPositionButtonLarge"
                img = My.Resources.switch_positions_32
            Case "TitlesToBulletsButtonLarge"
                img = My.Resources.bullets_to_slides_32
            Case "BulletsToTitlesButtonLarge"
                img = My.Resources.titles_to_bullets_32
            Case "MenuMultiSlidesLarge"
                img = My.Resources.multi_slides_32
            Case "InsertTrackerButton"
                img = My.Resources.insert_title_tracker_32
            Case "InsertAboveTitleTrackerButton"
                img = My.Resources.insert_above_title_tracker_32
            Case "InsertBreadcrumbButton"
                img = My.Resources.insert_breadcrumb_32
            Case "InsertSourceButton"
                img = My.Resources.insert_source_32
            Case "InsertFootnoteButton"
                img = My.Resources.insert_footnote_32
            Case "InsertLegendButton"
                img = Nothing
            Case "InsertPageNumberButton"
                img = My.Resources.insert_page_number_32
            Case "SendToBackUpButton"
                img = My.Resources.send_to_backup_32
            Case "CopyDataToTable"
                img = My.Resources.copy_data_for_Excel_32
            Case "PasteDataFromTable"
                img = My.Resources.paste_data_from_Excel_32
            Case "CreateShapesTabbleButtonLarge"
                img = My.Resources.insert_shapetable_32
            Case "UsLanguageButton"
                img = My.Resources.language_US_English_32
            Case "FrenchLanguageButton"
                img = My.Resources.language_French_32
            Case "GermanLanguageButton"
                img = My.Resources.language_German_32
            Case "SpanishLanguageButton"
                img = My.Resources.language_Spanish_32
            Case "ItalianLanguageButton"
                img = My.Resources.language_Italian_32
            Case "MenuUsualBlocksLarge"
                img = My.Resources.insert_usual_blocks_32
            Case "NextMoonButton"
                img = My.Resources.next_moon_32
            Case "PasteOnSlidesButtonLarge"
                img = My.Resources.paste_to_slides_32
            Case "DeleteOnSlidesButtonLarge"
                img = My.Resources.delete_on_slides_32
            Case "EarmarkForDeletionButtonLarge"
                img = My.Resources.mark_for_deletion_on_slides_32
            Case "SelectSimilarButton__btn"
                img = My.Resources.select_similar_shapes_32
            Case "CopyVerticalSpaceButton"
                img = My.Resources.copyer_vertical_space_32
            Case "PasteVerticalSpaceButton"
                img = My.Resources.paste_vertical_space_32
            Case "CopyHorizontalSpaceButton"
                img = My.Resources.copy_horizontal_space_32
            Case "PasteHorizontalSpaceButton"
                img = My.Resources.paste_horizontal_space_32
            Case "CopyPositionButton"
                img = My.Resources.copy_location_32
            Case "PastePositionButton"
                img = My.Resources.paste_location_32
            Case "AdjustChevronsButtonBtn"
                img = My.Resources.adjust_chevrons_32
            Case "InsertStickerButton"
                img = My.Resources.insert_sticker_32
            Case "GalleryUsualShapesLarge"
                img = My.Resources.insert_usual_shape_32
            Case "MyCustomOfficeMenu"
                img = My.Resources.lighting_32
            Case "LogInOffButton"
                img = Nothing
            Case "DecreaseParagraphSpacingButton"
                img = My.Resources.decrease_paragraph_spacing_32
            Case "IncreaseParagraphSpacingButton"
                img = My.Resources.increase_paragraph_spacing_32
            Case Else
                img = Nothing
        End Select

        Return img

    End Function

    ' To manage usual shapes gallery which seems to cause trouble with inages in custom Ribbons
    Public Function GalleryUsualShapesGetImages(ByVal control As IRibbonControl, ByVal index As Integer) As Bitmap
        ' Indices must line up with GalleryUsualShapesGetLabels and with the dispatch in
        ' GalleryUsualShapes_Click. For example, index 5 is the minus-sign picture, the
        ' UsualShapeMinusItem label and the "minus" action. Any index outside 0 to 19 gets the
        ' sticker picture rather than Nothing.
        Dim img As Bitmap

        Select Case index

            Case 0 ' first gallery item 
                img = My.Resources.yellow_sticker
            Case 1
                img = My.Resources.moon
            Case 2
                img = My.Resources.implication_triangle
            Case 3
                img = My.Resources.implication_chevrons
            Case 4
                img = My.Resources.plus_sign
            Case 5
                img = My.Resources.minus_sign
            Case 6
                img = My.Resources.multiply_sign
            Case 7
                img = My.Resources.divide_sign
            Case 8
                img = My.Resources.check_sign
            Case 9
                img = My.Resources.negative_sign
            Case 10
                img = My.Resources.title_tracker
            Case 11
                img = My.Resources.equal_sign
            Case 12
                img = My.Resources.curved_arrow_top_right
            Case 13
                img = My.Resources.curved_arrow_bottom_right
            Case 14
                img = My.Resources.curved_arrow_top_left
            Case 15
                img = My.Resources.curved_arrow_bottom_left
            Case 16
                img = My.Resources.scale_break
            Case 17
                img = My.Resources.growth_bubble
            Case 18
                img = My.Resources.growth_arrow
            Case 19
                img = My.Resources.growth_bubble_legs
            Case Else
                img = My.Resources.yellow_sticker
        End Select

        Return img
    End Function

    ' Sets the Ribbon gallery size
    ' Tis item count applies to all gallery instances of the same type. Therefore if you have two gallery controls of ID (GalleryControlID)
    ' both galleries will show the same amount of items as they are considered the same gallery.
    Public Function GalleryUsualShapesGetItemsCount(ByVal control As IRibbonControl) As Integer

        ' Office requests images and labels for indices 0 through 19 only. Raising this count
        ' means adding matching cases in the image, label and click methods; the label method
        ' already has an entry for index 20. As the comment above notes, every gallery with this
        ' ID shares the count.
        Return 20

    End Function

    ' Zoom an image for Ribbon purposes
    Public Function ResizeImage(ByVal img As Image, ByVal width As Integer, ByVal height As Integer) As Image

        ' Test for null
        If IsNothing(img) OrElse width <= 0 OrElse height <= 0 Then Return Nothing

        ' Create a new Bitmap
        Dim result As Bitmap = New Bitmap(width, height)

        ' DrawImage stretches the whole source into the target rectangle without keeping its
        ' aspect ratio, so a 32x32 icon drawn at 48x24 comes out squashed vertically. Disposing
        ' the Graphics leaves result intact, and the caller owns the returned Bitmap.
        Using g As Graphics = Graphics.FromImage(result)
            g.DrawImage(img, 0, 0, width, height)
        End Using

        Return result
    End Function

    ''' <summary>Get the appropriate icon size</summary>
    Public Function IdealIconSize(ByVal control As IRibbonControl) As Integer
        ' The DPI comes from Utilities.GetDpi. A control counts as large when its ID contains
        ' "large" in any letter case, so the ID's spelling decides the icon size. For example,
        ' AdjustBulletsButtonLarge__btn is large and SelectSimilarButton__btn is small.
        Dim dpi As Single = Utilities.GetDpi()

        ' Let's consider only small icons and large icons
        '    - Small icons are 16x16 in low res mode, then 24x24, 36x36, 48x48
        '    - Large icons are 32x32 in low res mode, then 48x48, 72x72, 96x96
        ' It seems the boundaries in terms of DPI are 96-120-144-192 for both small and large icons

        Dim isLargeIcon As Boolean = control.Id.ToLower.Contains("large")

        ' Bands are tested from highest down, so each DPI falls into exactly one. For example, 150
        ' dpi fails the 192 test, passes 144, and gives 48 for a large control or 24 for a small
        ' one. Any value below 120, including values under 96, falls to the last branch.
        If dpi >= 192 Then 'from 192 dpi the highest size available
            If isLargeIcon Then
                Return 64
            Else
                Return 32
            End If
        ElseIf dpi >= 144 Then
            If isLargeIcon Then
                Return 48
            Else
                Return 24
            End If
        ElseIf dpi >= 120 Then
            If isLargeIcon Then
                Return 40
            Else
                Return 20
            End If
        Else 'anything lower is the low res mode 16/32.
            If isLargeIcon Then
                Return 32
            Else
                Return 16
            End If
        End If
    End Function

    ''' <summary>
    ''' Shows the shortcuts form modally, so the Ribbon callback blocks until the form is closed.
    ''' The Using block disposes the form afterwards.
    ''' </summary>
    Public Sub KeyboardShortcutsListbutton_Click(ByVal control As IRibbonControl)

        Using dialog As New ShortCutsForm
            dialog.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Pressed getters like this one read live add-in properties. An invalidate of the control is
    ''' therefore enough to show a change made elsewhere in the add-in.
    ''' </summary>
    Public Function ActivateKBshortcutsCBIsPressed(ByVal control As IRibbonControl) As Boolean
        Return addin.KeyboardShortcutsActivated
    End Function

    Public Function AskForSpacingArrangeAsStCBIsPressed(ByVal control As IRibbonControl) As Boolean
        Return addin.AskForShapeTableSpacing
    End Function

    ''' <summary>
    ''' The pressed value is copied straight into the add-in property that
    ''' AskForSpacingArrangeAsStCBIsPressed reads back.
    ''' </summary>
    Public Function AskForSpacingArrangeAsStCB_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        addin.AskForShapeTableSpacing = pressed
    End Function

    Public Sub ActivateKBshortcutsCB_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)

        ' The pressed argument is not used. The hook is toggled from the add-in's current
        ' KeyboardShortcutsActivated value, and the checkbox is then invalidated so its getter
        ' reports the state the hook actually ended in.
        If addin.KeyboardShortcutsActivated Then
            addin.DeactivateKeyboardHook()
        Else
            addin.ActivateKeyboardHook()
        End If

        Invalidate("ActivateKBshortcuts_CB")

    End Sub

    Public Function RoundedFlagsCBIsPressed(ByVal control As IRibbonControl) As Boolean
        Return addin.UseRoundedFlags
    End Function

    ''' <summary>
    ''' Written straight through to the add-in, which RoundedFlagsCBIsPressed reads back.
    ''' </summary>
    Public Sub RoundedFlagsCB_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        addin.UseRoundedFlags = pressed
    End Sub


    Public Function TelemetryCBIsPressed(ByVal control As IRibbonControl) As Boolean
        Return addin.TelemetryOn
    End Function

    ''' <summary>
    ''' The telemetry checkbox stores its value in the add-in in the same way, with no refresh of
    ''' other controls.
    ''' </summary>
    Public Sub TelemetryCB_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        addin.TelemetryOn = pressed
    End Sub

    Public Sub SelectStyleFileButton_Click(ByVal control As IRibbonControl)
        ' File choice and any effect of it are handled entirely by the add-in.
        addin.SelectStyleFile()
    End Sub

    Public Sub AccountDialogButton_Click(ByVal control As IRibbonControl)
        ' The account dialog is opened by the add-in; this handler only forwards the click.
        addin.ShowAccountDialog()
    End Sub

    ''' <summary>
    ''' Cuts st to at most lenght characters, testing the length first. A negative length gives
    ''' Nothing whatever st holds. Otherwise a Nothing or empty st also gives Nothing, and a length
    ''' of 0 gives String.Empty. For example, ("Ribbon", 3) gives "Rib" while ("Ribbon", 10) returns
    ''' "Ribbon" unchanged.
    ''' </summary>
    Public Function SizeLimit(ByVal st As String, ByVal lenght As Integer) As String

        If lenght < 0 Then
            Return Nothing
        ElseIf Not String.IsNullOrEmpty(st) Then
            If lenght = 0 Then
                Return String.Empty
            Else
                If st.Length > lenght Then
                    Return st.Substring(0, lenght)
                Else
                    Return st
                End If
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' The label is the resource string whose key is the control ID, read for the current UI
    ''' culture. GetString returns Nothing for a missing key, and SizeLimit passes that on as
    ''' Nothing. VB treats a Nothing ID as equal to String.Empty, so a Nothing ID also gets the
    ''' placeholder.
    ''' </summary>
    Public Function CommandLabel(ByVal control As IRibbonControl) As String
        If control.Id <> String.Empty Then
            Return SizeLimit(My.Resources.ResourceManager.GetString(control.Id), 1024)
        Else
            Return "<Missing label>"
        End If
    End Function

    ''' <summary>
    ''' Same lookup with "_st" appended to the key, so ID InsertSourceButton reads the resource
    ''' InsertSourceButton_st. The result is cut to 1024 characters like the label.
    ''' </summary>
    Public Function CommandSuperTip(ByVal control As IRibbonControl) As String
        If control.Id <> String.Empty Then
            Return SizeLimit(My.Resources.ResourceManager.GetString(control.Id + "_st"), 1024)
        Else
            Return "<Missing text>"
        End If
    End Function

    ''' <summary>
    ''' Same lookup with "_desc" appended to the key. A missing key gives Nothing, and an empty ID
    ''' gives the placeholder text.
    ''' </summary>
    Public Function CommandDescription(ByVal control As IRibbonControl) As String
        If control.Id <> String.Empty Then
            Return SizeLimit(My.Resources.ResourceManager.GetString(control.Id + "_desc"), 1024)
        Else
            Return "<Missing text>"
        End If
    End Function

    ' To manage usual shapes gallery
    Public Function GalleryUsualShapesGetLabels(ByVal control As IRibbonControl, ByVal index As Integer) As String

        ' These custom labels for the gallery gallery are set in the Resources Editor : Strings
        Select Case index

            ' Each index has a fixed resource key, which must stay aligned with the image and the
            ' action at the same index. GetString follows the current UI culture, so a translated
            ' resource set changes these labels without code changes.
            Case 0
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeStickerItem"), 1024)
            Case 1
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeMoonItem"), 1024)
            Case 2
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeTriangleItem"), 1024)
            Case 3
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeChevronsItem"), 1024)
            Case 4
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapePlusItem"), 1024)
            Case 5
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeMinusItem"), 1024)
            Case 6
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeMultiplyItem"), 1024)
            Case 7
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeDivideItem"), 1024)
            Case 8
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeCheckItem"), 1024)
            Case 9
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeCrossItem"), 1024)
            Case 10
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeTrackerItem"), 1024)
            Case 11
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeEqualItem"), 1024)
            Case 12
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeCurvedArrow1Item"), 1024)
            Case 13
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeCurvedArrow2Item"), 1024)
            Case 14
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeCurvedArrow3Item"), 1024)
            Case 15
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeCurvedArrow4Item"), 1024)
            Case 16
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeScalebreakItem"), 1024)
            Case 17
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeNumericBubbleItem"), 1024)
            Case 18
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeGrowthBubbleItem"), 1024)
            Case 19
                Return SizeLimit(My.Resources.ResourceManager.GetString("UsualShapeGrowthBubbleSquaredItem"), 1024)
            Case 20 ' Last (empty) gallery item
                Return SizeLimit(My.Resources.ResourceManager.GetString("emptyGalleryItem"), 1024)
            Case Else
                ' Indices above 20 get a visible placeholder instead of Nothing.
                Return "<Missing label>"
        End Select

    End Function

    ' To manage activity depending on access status
    Public Function CommandEnabled(control As IRibbonControl) As Boolean
        ' Every control bound to this getter is disabled unless the add-in reports that access is
        ' granted. Office keeps the last answer, so a change of AccessGranted shows only after the
        ' Ribbon is invalidated.
        Return addin.AccessGranted
    End Function

    Public Function PasteVerticalSpaceButton_Enabled(ByVal control As IRibbonControl) As Boolean
        ' Paste stays disabled until the add-in has a copied vertical space and access is granted.
        ' CopyVerticalSpaceButton_Click invalidates this control so the new readiness is read.
        Return addin.PasteVerticalReady AndAlso addin.AccessGranted
    End Function

    Public Function PasteHorizontalSpaceButton_Enabled(ByVal control As IRibbonControl) As Boolean
        ' Same rule for horizontal space, refreshed by CopyHorizontalSpaceButton_Click.
        Return addin.PasteHorizontalReady AndAlso addin.AccessGranted
    End Function

    Public Function PastePositionButton_Enabled(ByVal control As IRibbonControl) As Boolean
        ' Same rule for position, refreshed by CopyPositionButton_Click.
        Return (addin.PastePositionReady AndAlso addin.AccessGranted)
    End Function

    Public Function AdjustToText_Enabled(ByVal control As IRibbonControl) As Boolean
        ' The fit-to-text button needs both the add-in's enable flag and granted access.
        Return (addin.EnableAdjustToTextButton AndAlso addin.AccessGranted)
    End Function

    Public Function DeleteOnSlidesButton_Enabled(ByVal control As IRibbonControl) As Boolean
        ' Deleting on slides needs the add-in's readiness flag as well as granted access.
        Return (addin.ReadyToDeleteOnSlides AndAlso addin.AccessGranted)
    End Function

    ' Event handling from Ribbon
    Public Sub SwitchPositionButton_Click(ByVal control As IRibbonControl)
        ' Swapping positions is done entirely by the add-in; nothing is refreshed afterwards.
        addin.SwitchShapesPosition()
    End Sub

    Public Sub CopyVerticalSpaceButton_Click(ByVal control As IRibbonControl)
        addin.CopyVerticalSpace()
        ' Without this refresh, Office would keep showing the paste button in the disabled state
        ' it had before the copy.
        Invalidate("PasteVerticalSpaceButton")
    End Sub

    Public Sub CopyHorizontalSpaceButton_Click(ByVal control As IRibbonControl)
        addin.CopyHorizontalSpace()
        ' Lets the horizontal paste button pick up its new readiness.
        Invalidate("PasteHorizontalSpaceButton")
    End Sub

    Public Sub PasteVerticalSpaceButton_Click(ByVal control As IRibbonControl)
        ' The paste button's enabled state is not refreshed here, so it stays as it was after the
        ' copy.
        addin.PasteVerticalSpace()
    End Sub

    Public Sub PasteHorizontalSpaceButton_Click(ByVal control As IRibbonControl)
        addin.PasteHorizontalSpace()
    End Sub

    Public Sub CopyPositionButton_Click(ByVal control As IRibbonControl)
        addin.CopyPosition()
        ' Refreshes the paste-position button so it can become enabled.
        Invalidate("PastePositionButton")
    End Sub

    Public Sub PastePositionButton_Click(ByVal control As IRibbonControl)
        addin.PastePosition()
    End Sub

    Public Sub ButtonStackAsTable_Click(ByVal control As IRibbonControl)
        ' This handler and StackShapesButton_Click both call StackShapes, so two control IDs share
        ' one action.
        addin.StackShapes()
    End Sub

    Public Sub AlignShapesAsTable_Click(ByVal control As IRibbonControl)
        ' Forwards to the add-in's table-style alignment of the selected shapes.
        addin.AlignShapesAsTable()
    End Sub

    Public Sub StackShapesButton_Click(ByVal control As IRibbonControl)
        addin.StackShapes()
    End Sub

    Public Sub MakeSameSizeButtonLarge_Click(ByVal control As IRibbonControl)
        ' Sizing rules for the selection are left to the add-in.
        addin.MakeSelectedShapesSameSize()
    End Sub

    Public Sub ExtendToBottomEndButton_Click(ByVal control As IRibbonControl)
        ' Each extend handler maps one direction to its own add-in method.
        addin.ExtendShapesToBottomEnd()
    End Sub

    Public Sub ExtendToTopButton_Click(ByVal control As IRibbonControl)
        addin.ExtendShapesToTopEnd()
    End Sub

    Public Sub ExtendToRightEndButton_Click(ByVal control As IRibbonControl)
        addin.ExtendShapesToRightEnd()
    End Sub

    Public Sub ExtendToStartLeftButton_Click(ByVal control As IRibbonControl)
        addin.ExtendShapesToLeftEnd()
    End Sub

    Public Sub MakeLineHorizontalButton_Click(ByVal control As IRibbonControl)
        ' The horizontal and vertical line handlers call separate add-in methods.
        addin.MakeLinesHorizontal()
    End Sub

    Public Sub MakeLineVerticalButton_Click(ByVal control As IRibbonControl)
        addin.MakeLinesVertical()
    End Sub

    Public Sub DecreaseParSpacingBtn_Click(ByVal control As IRibbonControl)
        ' False asks the add-in to decrease spacing; IncreaseParSpacingBtn_Click passes True.
        addin.ChangeParagraphSpacing(False)
    End Sub

    Public Sub IncreaseParSpacingBtn_Click(ByVal control As IRibbonControl)
        addin.ChangeParagraphSpacing(True)
    End Sub

    Public Sub SwitchTextButton_Click(ByVal control As IRibbonControl)
        ' Forwards to the add-in method of the same name.
        addin.SwitchTextButton()
    End Sub

    ' Manage language
    Public Sub FrenchLanguageButton_Click(ByVal control As IRibbonControl)
        ' Each language handler passes a fixed MsoLanguageID to the same add-in routine. Adding a
        ' language means a new handler plus icon cases in both tables.
        addin.SetTextReviewLanguage(MsoLanguageID.msoLanguageIDFrench)
    End Sub

    Public Sub UsLanguageButton_Click(ByVal control As IRibbonControl)
        addin.SetTextReviewLanguage(MsoLanguageID.msoLanguageIDEnglishUS)
    End Sub

    Public Sub GermanLanguageButton_Click(ByVal control As IRibbonControl)
        addin.SetTextReviewLanguage(MsoLanguageID.msoLanguageIDGerman)
    End Sub

    Public Sub ItalianLanguageButton_Click(ByVal control As IRibbonControl)
        addin.SetTextReviewLanguage(MsoLanguageID.msoLanguageIDItalian)
    End Sub

    Public Sub SpanishLanguageButton_Click(ByVal control As IRibbonControl)
        addin.SetTextReviewLanguage(MsoLanguageID.msoLanguageIDSpanish)
    End Sub

    Public Sub ReplaceByDotsButton_Click(ByVal control As IRibbonControl)
        ' Text replacement is done by the add-in; nothing is refreshed.
        addin.ReplaceTextByDots()
    End Sub

    Public Sub ColorBoldedTextButtonLarge_Click(ByVal control As IRibbonControl)
        ' Colouring uses whatever parameters the add-in holds, which ParamBoldTextButton_Click
        ' lets the user change.
        addin.ColorBoldText()
    End Sub

    Public Sub ParamBoldTextButton_Click(ByVal control As IRibbonControl)
        addin.TriggerBoldedTextDialog()
    End Sub

    Public Sub BreakBulletListsButton_Click(ByVal control As IRibbonControl)
        addin.BreakBulletsIntoTextShapes()
    End Sub

    Public Sub AdjustBulletsButtonLarge_Click(ByVal control As IRibbonControl)
        ' Bullet adjustment reads parameters the add-in keeps, which
        ' AdjustBulletsParamButton_Click edits through a dialog.
        addin.AdjustBullets()
    End Sub

    Public Sub AdjustBulletsParamButton_Click(ByVal control As IRibbonControl)
        addin.TriggerBulletParametersDialog()
    End Sub

    Public Sub TextToFlagButton_Click(ByVal control As IRibbonControl)
        ' Conversion into flags is done by the add-in, which also holds the rounded-flags setting
        ' from RoundedFlagsCB_Pressed.
        addin.ConvertTextIntoFlags()
    End Sub

    Public Sub ReduceInternalMarginsButton_Click(ByVal control As IRibbonControl)
        ' The reduce and increase margin handlers call separate add-in methods.
        addin.ReduceInternalMargins()
    End Sub

    Public Sub IncreaseInternalMarginsButton_Click(ByVal control As IRibbonControl)
        addin.IncreaseInternalMargins()
    End Sub

    Public Sub AdjustToTextToggleBtn_Click(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        ' The pressed argument is ignored. The add-in toggles its own fit-to-text state, and the
        ' large button is then invalidated so AdjustToText_Pressed returns the real
        ' ShapeAdjustsToText.
        addin.ToggleFitToText()
        Invalidate("AdjustToTextButtonLarge")
    End Sub

    Public Function AdjustToText_Pressed(ByVal control As IRibbonControl) As Boolean
        Return addin.ShapeAdjustsToText
    End Function

    Public Sub MergeTextsBtn_Click(ByVal control As IRibbonControl)
        ' Merging is left to the add-in; this handler only forwards the click.
        addin.MergeTextIntoOneShape()
    End Sub

    Public Sub GalleryUsualShapes_Click(ByVal control As IRibbonControl, ByVal selectedId As String, ByVal selectedIndex As Integer)

        ' Dispatch is on selectedIndex, covering the same positions 0 to 19 that the image and
        ' label getters serve. Several indices share one add-in method with a different argument,
        ' such as CreateMathsBubbleSign for indices 4 to 7 and 11, and CreateCurvedArrow for 12 to
        ' 15.
        If selectedIndex = 0 Then ' choice in the sticker section
            addin.CreateYellowSticker()
        ElseIf selectedIndex = 1 Then ' choice in the moon section
            addin.CreateMoon(4, 1)
        ElseIf selectedIndex = 2 Then ' Create the triangle
            addin.CreateImplicationTriangle()
        ElseIf selectedIndex = 3 Then 'Create chevrons
            addin.CreateImplicationChevrons()
        ElseIf selectedIndex = 4 Then ' indicating plus sign
            addin.CreateMathsBubbleSign("plus")
        ElseIf selectedIndex = 5 Then ' indicating minus sign
            addin.CreateMathsBubbleSign("minus")
        ElseIf selectedIndex = 6 Then ' indicating multiply sign
            addin.CreateMathsBubbleSign("multiply")
        ElseIf selectedIndex = 7 Then ' indicating divide sign
            addin.CreateMathsBubbleSign("divide")
        ElseIf selectedIndex = 8 Then ' Create the check mark shape
            addin.CreateCheckShape()
        ElseIf selectedIndex = 9 Then ' indicating cross sign
            addin.CreateCrossSign()
        ElseIf selectedIndex = 10 Then ' tracker bubble
            addin.CreateTrackerBubble("A1")
        ElseIf selectedIndex = 11 Then ' indicating equal sign
            addin.CreateMathsBubbleSign("equal")
        ElseIf selectedIndex = 12 Then
            addin.CreateCurvedArrow("Right")
        ElseIf selectedIndex = 13 Then
            addin.CreateCurvedArrow("Left")
        ElseIf selectedIndex = 14 Then
            addin.CreateCurvedArrow("Top")
        ElseIf selectedIndex = 15 Then
            addin.CreateCurvedArrow("Bottom")
        ElseIf selectedIndex = 16 Then
            addin.CreateSpecialShape("ScaleBreak")
        ElseIf selectedIndex = 17 Then
            addin.CreateSpecialShape("BubbleGrowth")
        ElseIf selectedIndex = 18 Then
            addin.CreateSpecialShape("GrowthLine")
        ElseIf selectedIndex = 19 Then
            addin.CreateSpecialShape("SquaredGrowthLine")
        ElseIf selectedId = 0 Then ' choice in the arrow section
            addin.CreateEmptyArrow()
        ElseIf selectedId = 0 Then ' choice in the rectangle section
            addin.CreateThreeFourthRectangle()
        ElseIf selectedId = "__id26" Then
            addin.CreateSpecialShape("TrafficLight")
        End If

        ' Invalidating the gallery makes Office read its getters again, including whichever
        ' selected-item callback the XML binds to it.
        Invalidate("GalleryUsualShapesLarge")

    End Sub

    Public Sub SubGalleryUsualShapes_GetSelectedItemId(c As IRibbonControl, ByRef returnedVal As String)
        ' Reports the placeholder item as selected through a ByRef parameter rather than a return
        ' value.
        returnedVal = "emptyGalleryItem"
    End Sub

    Public Sub InsertLegendBtn_Click(ByVal control As IRibbonControl)
        ' This handler and InsertLegendButton_Click both reach InsertLegend.
        addin.InsertLegend()
    End Sub

    Public Sub InsertChartTitleBtn_Click(ByVal control As IRibbonControl)
        ' Shared with InsertChartTitleButton_Click.
        addin.InsertChartTitle()
    End Sub

    Public Sub InsertAboveTitleTrackerBtn_Click(ByVal control As IRibbonControl)
        addin.InsertAboveTitleTracker()
    End Sub

    Public Sub InsertTitleTrackerBtn_Click(ByVal Control As IRibbonControl)
        ' This handler and InsertTrackerButton_Click both reach InsertTitleTracker.
        addin.InsertTitleTracker()
    End Sub

    Public Sub InsertBreadcrumbBtn_Click(ByVal control As IRibbonControl)
        ' Shared with InsertBreadcrumbButton_Click.
        addin.InsertBreadcrumb()
    End Sub

    Public Sub InsertFootnoteBtn_Click(ByVal control As IRibbonControl)
        ' Shared with InsertFootnoteButton_Click.
        addin.InsertFootnoteBox()
    End Sub

    Public Sub InsertSubtitleButton_Click(ByVal control As IRibbonControl)
        addin.InsertSlideSubtitle()
    End Sub

    Public Sub InsertPageNumberBtn_Click(ByVal control As IRibbonControl)
        ' Shared with InsertPageNumberButton_Click.
        addin.InsertPageNumber()
    End Sub

    Public Sub GetCalloutBtn_Click(ByVal control As IRibbonControl)
        addin.InsertCallout()
    End Sub

    Public Sub GetAnnotationBtn_Click(ByVal control As IRibbonControl)
        ' This handler and InsertStickerButton_Click both call InsertStamp.
        addin.InsertStamp()
    End Sub

    Public Sub InsertTrackerButton_Click(ByVal control As IRibbonControl)
        ' A second control ID bound to the same action as InsertTitleTrackerBtn_Click.
        addin.InsertTitleTracker()
    End Sub

    Public Sub InsertAboveTitleTrackerButton_Click(ByVal control As IRibbonControl)
        addin.InsertAboveTitleTracker()
    End Sub

    Public Sub InsertBreadcrumbButton_Click(ByVal control As IRibbonControl)
        addin.InsertBreadcrumb()
    End Sub

    Public Sub InsertStickerButton_Click(ByVal control As IRibbonControl)
        ' The sticker button inserts a stamp through the same add-in method as
        ' GetAnnotationBtn_Click.
        addin.InsertStamp()
    End Sub

    Public Sub InsertSourceButton_Click(ByVal control As IRibbonControl)
        ' Source box insertion is handled by the add-in.
        addin.InsertSourceBox()
    End Sub

    Public Sub InsertFootnoteButton_Click(ByVal control As IRibbonControl)
        addin.InsertFootnoteBox()
    End Sub

    Public Sub InsertChartTitleButton_Click(ByVal control As IRibbonControl)
        addin.InsertChartTitle()
    End Sub

    Public Sub InsertTitledBoxButton_Click(ByVal control As IRibbonControl)
        ' Forwards to the add-in's InsertHeadedBox.
        addin.InsertHeadedBox()
    End Sub

    Public Sub InsertPageNumberButton_Click(ByVal control As IRibbonControl)
        addin.InsertPageNumber()
    End Sub

    Public Sub InsertLegendButton_Click(ByVal control As IRibbonControl)
        addin.InsertLegend()
    End Sub

    ' Managing subshape selection
    Public Sub SelectSimilarButton_Click(ByVal control As IRibbonControl)
        ' Passes the three checkbox fields in the order line colour, dash style, fill colour.
        ' Their values are whatever the matching _Pressed callbacks last stored.
        addin.SelectSimilarShapes(mSelectSimilarLineColor, mSelectSimilarDashStyle, mSelectSimilarFillColor)
    End Sub

    ''' <summary>
    ''' Each checkbox has a pair of callbacks: Office writes the tick through the _Pressed method
    ''' and reads it back through IsPressed. Nothing else changes these fields.
    ''' </summary>
    Public Function LineColorSMCheckBoxIsPressed(ByVal control As IRibbonControl) As Boolean
        Return mSelectSimilarLineColor
    End Function

    ''' <summary>
    ''' Stored only in this object, not in the add-in.
    ''' </summary>
    Public Sub LineColorSMCheckBox_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        mSelectSimilarLineColor = pressed
    End Sub

    Public Function DashStyleSMCheckBoxIsPressed(ByVal control As IRibbonControl) As Boolean
        Return mSelectSimilarDashStyle
    End Function

    Public Sub DashStyleSMCheckBox_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        mSelectSimilarDashStyle = pressed
    End Sub

    Public Function FillColorSMCheckBoxIsPressed(ByVal control As IRibbonControl) As Boolean
        Return mSelectSimilarFillColor
    End Function

    Public Sub FillColorSMCheckBox_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        mSelectSimilarFillColor = pressed
    End Sub

    ' Manage chevrons parameters

    Public Sub AdjustChevronsButtonBtn_Click(ByVal control As IRibbonControl)
        ' Passes angles first and altitude second, taken from the two chevron checkboxes.
        addin.AdjustChevrons(mAdjustChevronAngles, mAdjustChevronAltitude)
    End Sub

    Public Function AdjustChevronAltitudeCBIsPressed(ByVal control As IRibbonControl) As Boolean
        Return mAdjustChevronAltitude
    End Function

    Public Sub AdjustChevronAltitudeCB_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        ' Stored locally like the select-similar flags and read by AdjustChevronsButtonBtn_Click.
        mAdjustChevronAltitude = pressed
    End Sub

    Public Function AdjustChevronAnglesCBIsPressed(ByVal control As IRibbonControl) As Boolean
        Return mAdjustChevronAngles
    End Function

    Public Sub AdjustChevronAnglesCB_Pressed(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        mAdjustChevronAngles = pressed
    End Sub

    Public Sub NextMoonButton_Click(ByVal control As IRibbonControl)
        ' Moon stepping is done by the add-in on the current selection.
        addin.IncrementMoon()
    End Sub

    Public Sub PasteOnSlidesButton_Click(ByVal control As IRibbonControl)
        ' Pasting across slides is done by the add-in; no control is refreshed afterwards.
        addin.PasteOnSlides()
    End Sub

    Public Sub EarmarkForDeletionButton_Click(ByVal control As IRibbonControl)
        ' The delete button's enabled state comes from ReadyToDeleteOnSlides, but this handler
        ' does not invalidate that button.
        addin.EarmarkForDeletion()
    End Sub

    Public Sub DeleteOnSlidesButton_Click(ByVal control As IRibbonControl)
        addin.DeleteOnSlides()
    End Sub

    Public Sub TitlesToBulletsButtonLarge_Click(ByVal control As IRibbonControl)
        ' Forwards to SummarizeTitles in the add-in.
        addin.SummarizeTitles()
    End Sub

    Public Sub BulletsToTitlesButtonLarge_Click(ByVal control As IRibbonControl)
        ' Forwards to GenerateSlidesFromBullets in the add-in.
        addin.GenerateSlidesFromBullets()
    End Sub

    Public Sub SendToBackUpButton_Click(ByVal control As IRibbonControl)
        ' Moving slides is done by the add-in.
        addin.SendSlidesToBackUp()
    End Sub

    Public Sub CropSimilarlyButton_Click(ByVal control As IRibbonControl)
        ' Cropping is handled by the add-in.
        addin.CropPicturesSimilarly()
    End Sub

    Public Sub CreateShapesTabbleButton_Click(ByVal control As IRibbonControl)
        ' Calls CreateShapesTable2.
        addin.CreateShapesTable2()
    End Sub

    Public Function CreateShapesTabbleButtonLarge_Supertip(ByVal control As IRibbonControl) As String
        ' This button's supertip is always the empty string, so it does not use CommandSuperTip.
        Return String.Empty
    End Function

    Public Sub InsertColumnAfter_Click(ByVal control As IRibbonControl)
        ' The column, row and distribute handlers each forward to one add-in method.
        addin.InsertStColumnAfter()
    End Sub

    Public Sub InsertRowAfter_Click(ByVal control As IRibbonControl)
        addin.InsertStRowAfter()
    End Sub

    Public Sub DistributeStRows_Click(ByVal control As IRibbonControl)
        addin.DistributeStRows()
    End Sub

    Public Sub DistributeStColumns_Click(ByVal control As IRibbonControl)
        addin.DistributeStColumns()
    End Sub

    Public Sub CopyDataToTable_Click(ByVal control As IRibbonControl)
        ' Copy and paste of table data are separate add-in methods.
        addin.CopyDataToTable()
    End Sub

    Public Sub PasteDataFromTable_Click(ByVal control As IRibbonControl)
        addin.PasteDataToTable()
    End Sub

    Public Sub ClearUselessSepsBtn_Click(ByVal control As IRibbonControl)
        ' Separator clearing is handled by the add-in.
        addin.ClearSTUselessSeparators()
    End Sub

    Public Sub AdjustRowHeighBtn_Click(ByVal control As IRibbonControl)
        ' Row height adjustment is handled by the add-in.
        addin.AdjustSTrowsHeightToText()
    End Sub

    Public Sub STsizingDialogBtn_Click(ByVal control As IRibbonControl)
        ' The sizing dialog is launched by the add-in.
        addin.LaunchStSizingDialog()
    End Sub

    ''' <summary>
    ''' Clicking these four controls runs no code.
    ''' </summary>
    Public Sub GetRibbonDetailsBtn_Click(ByVal control As IRibbonControl)
    End Sub

    Public Sub Button6_Click(ByVal control As IRibbonControl)
    End Sub

    Public Sub TestNewFunctionBtn_Click(ByVal control As IRibbonControl)
    End Sub

    Public Sub RenameShape_Click(ByVal control As IRibbonControl)
    End Sub

    Public Function GroupDebugIsVisible(ByVal control As IRibbonControl) As Boolean
        ' Whichever group the XML binds to this getter is hidden in every case.
        Return False
    End Function

    ' Read the XML Text manifest that creates the Ribbon
    Public Shared Function GetResourceText(ByVal resourceName As String) As String
        ' Shared, so it works without an instance. It searches only the assembly that contains
        ' this class, not the host application.
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            ' The match is ordinal and ignores case, and the first matching manifest name wins.
            ' The full name must include the default namespace, as in
            ' "FenroLix.Ribbon1.xml".
            If String.Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                ' GetManifestResourceStream is given the exact listed name, so the
                ' case-insensitive match above cannot make it miss. Disposing the StreamReader
                ' closes the stream, even on the early Return.
                Using resourceReader As StreamReader = New StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next

        ' Reached only when no name matched. GetCustomUI passes the resulting Nothing straight on
        ' to Office.
        Utilities.Log("Error when retrieving an external resource: " & resourceName, Journal.EntryType.Err)

        Return Nothing
    End Function

End Class
