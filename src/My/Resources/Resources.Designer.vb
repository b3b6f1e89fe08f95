Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FenroLix.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AccountDialogButton() As String
            Get
                Return ResourceManager.GetString("AccountDialogButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ActivateKBshortcuts_CB() As String
            Get
                Return ResourceManager.GetString("ActivateKBshortcuts_CB", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property adjust_bullets_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adjust_bullets_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property adjust_bullets_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adjust_bullets_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property adjust_chevrons_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adjust_chevrons_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property adjust_chevrons_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adjust_chevrons_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustBulletsButtonLarge__btn() As String
            Get
                Return ResourceManager.GetString("AdjustBulletsButtonLarge__btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustBulletsButtonLarge__btn_st() As String
            Get
                Return ResourceManager.GetString("AdjustBulletsButtonLarge__btn_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustBulletsParamButton() As String
            Get
                Return ResourceManager.GetString("AdjustBulletsParamButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustChevronAltitudeCB() As String
            Get
                Return ResourceManager.GetString("AdjustChevronAltitudeCB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustChevronAltitudeCB_st() As String
            Get
                Return ResourceManager.GetString("AdjustChevronAltitudeCB_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustChevronAnglesCB() As String
            Get
                Return ResourceManager.GetString("AdjustChevronAnglesCB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustChevronAnglesCB_st() As String
            Get
                Return ResourceManager.GetString("AdjustChevronAnglesCB_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustChevronsButtonBtn() As String
            Get
                Return ResourceManager.GetString("AdjustChevronsButtonBtn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustChevronsButtonBtn_st() As String
            Get
                Return ResourceManager.GetString("AdjustChevronsButtonBtn_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustRowHeighBtn() As String
            Get
                Return ResourceManager.GetString("AdjustRowHeighBtn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustRowHeighBtn_st() As String
            Get
                Return ResourceManager.GetString("AdjustRowHeighBtn_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustSTrowHeightFailed() As String
            Get
                Return ResourceManager.GetString("AdjustSTrowHeightFailed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustToTextButtonLarge() As String
            Get
                Return ResourceManager.GetString("AdjustToTextButtonLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdjustToTextButtonLarge_st() As String
            Get
                Return ResourceManager.GetString("AdjustToTextButtonLarge_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlignShapesAsTable() As String
            Get
                Return ResourceManager.GetString("AlignShapesAsTable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlignShapesAsTable_st() As String
            Get
                Return ResourceManager.GetString("AlignShapesAsTable_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ArrowLegend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ArrowLegend", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AskForSpacingArrangeAsStCB() As String
            Get
                Return ResourceManager.GetString("AskForSpacingArrangeAsStCB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AskForSpacingArrangeAsStCB_st() As String
            Get
                Return ResourceManager.GetString("AskForSpacingArrangeAsStCB_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property bullets() As String
            Get
                Return ResourceManager.GetString("bullets", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bullets_to_slides_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bullets_to_slides_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bullets_to_slides_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bullets_to_slides_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BulletsToTitlesButtonLarge() As String
            Get
                Return ResourceManager.GetString("BulletsToTitlesButtonLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BulletsToTitlesButtonLarge_desc() As String
            Get
                Return ResourceManager.GetString("BulletsToTitlesButtonLarge_desc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BulletsToTitlesButtonLarge_st() As String
            Get
                Return ResourceManager.GetString("BulletsToTitlesButtonLarge_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CannotOpenFile() As String
            Get
                Return ResourceManager.GetString("CannotOpenFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property check_sign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("check_sign", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ClearUselessSeparatorsBtn() As String
            Get
                Return ResourceManager.GetString("ClearUselessSeparatorsBtn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ClearUselessSeparatorsBtn_st() As String
            Get
                Return ResourceManager.GetString("ClearUselessSeparatorsBtn_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property color_bolded_text_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("color_bolded_text_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property color_bolded_text_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("color_bolded_text_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ColorBoldedTextButtonLarge__btn() As String
            Get
                Return ResourceManager.GetString("ColorBoldedTextButtonLarge__btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColorBoldedTextButtonLarge__btn_st() As String
            Get
                Return ResourceManager.GetString("ColorBoldedTextButtonLarge__btn_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColumnHeader() As String
            Get
                Return ResourceManager.GetString("ColumnHeader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommandGroupInsert() As String
            Get
                Return ResourceManager.GetString("CommandGroupInsert", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommandGroupOthers() As String
            Get
                Return ResourceManager.GetString("CommandGroupOthers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommandGroupPosition() As String
            Get
                Return ResourceManager.GetString("CommandGroupPosition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommandGroupShapeSizing() As String
            Get
                Return ResourceManager.GetString("CommandGroupShapeSizing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommandGroupText() As String
            Get
                Return ResourceManager.GetString("CommandGroupText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copy_data_for_Excel_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_data_for_Excel_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copy_data_for_Excel_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_data_for_Excel_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copy_horizontal_space_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_horizontal_space_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copy_horizontal_space_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_horizontal_space_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copy_location_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_location_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copy_location_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_location_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CopyDataToTable() As String
            Get
                Return ResourceManager.GetString("CopyDataToTable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyDataToTable_st() As String
            Get
                Return ResourceManager.GetString("CopyDataToTable_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copyer_vertical_space_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copyer_vertical_space_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copyer_vertical_space_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copyer_vertical_space_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CopyHorizontalSpaceButton() As String
            Get
                Return ResourceManager.GetString("CopyHorizontalSpaceButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyHorizontalSpaceButton_st() As String
            Get
                Return ResourceManager.GetString("CopyHorizontalSpaceButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyPositionButton() As String
            Get
                Return ResourceManager.GetString("CopyPositionButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyPositionButton_st() As String
            Get
                Return ResourceManager.GetString("CopyPositionButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyVerticalSpaceButton() As String
            Get
                Return ResourceManager.GetString("CopyVerticalSpaceButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyVerticalSpaceButton_st() As String
            Get
                Return ResourceManager.GetString("CopyVerticalSpaceButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CouldNotLoadFlagResouces() As String
            Get
                Return ResourceManager.GetString("CouldNotLoadFlagResouces", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property countries() As String
            Get
                Return ResourceManager.GetString("countries", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CreateShapesTabbleButtonLarge() As String
            Get
                Return ResourceManager.GetString("CreateShapesTabbleButtonLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CropSimilarlyButton() As String
            Get
                Return ResourceManager.GetString("CropSimilarlyButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CropSimilarlyButton_st() As String
            Get
                Return ResourceManager.GetString("CropSimilarlyButton_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property curved_arrow_bottom_left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("curved_arrow_bottom_left", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property curved_arrow_bottom_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("curved_arrow_bottom_right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property curved_arrow_top_left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("curved_arrow_top_left", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property curved_arrow_top_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("curved_arrow_top_right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DashStyleSMCheckBox() As String
            Get
                Return ResourceManager.GetString("DashStyleSMCheckBox", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property decrease_margins_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("decrease_margins_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property decrease_margins_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("decrease_margins_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property decrease_paragraph_spacing_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("decrease_paragraph_spacing_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property decrease_paragraph_spacing_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("decrease_paragraph_spacing_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DecreaseMarginsButton() As String
            Get
                Return ResourceManager.GetString("DecreaseMarginsButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DecreaseParagraphSpacingButton() As String
            Get
                Return ResourceManager.GetString("DecreaseParagraphSpacingButton", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property default_fr_standard16x9() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("default_fr_standard16x9", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property delete_on_slides_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete_on_slides_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property delete_on_slides_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete_on_slides_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DeleteOnSlidesButtonLarge() As String
            Get
                Return ResourceManager.GetString("DeleteOnSlidesButtonLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeleteOnSlidesButtonLarge_desc() As String
            Get
                Return ResourceManager.GetString("DeleteOnSlidesButtonLarge_desc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeleteOnSlidesButtonLarge_st() As String
            Get
                Return ResourceManager.GetString("DeleteOnSlidesButtonLarge_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property disjoin_text_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("disjoin_text_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property disjoin_text_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("disjoin_text_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DisjoinTextButton() As String
            Get
                Return ResourceManager.GetString("DisjoinTextButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DisjoinTextButton_st() As String
            Get
                Return ResourceManager.GetString("DisjoinTextButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DistributeStColumns() As String
            Get
                Return ResourceManager.GetString("DistributeStColumns", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DistributeStColumns_st() As String
            Get
                Return ResourceManager.GetString("DistributeStColumns_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DistributeStRows() As String
            Get
                Return ResourceManager.GetString("DistributeStRows", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DistributeStRows_st() As String
            Get
                Return ResourceManager.GetString("DistributeStRows_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property divide_sign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("divide_sign", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EarmarkForDeletionButtonLarge() As String
            Get
                Return ResourceManager.GetString("EarmarkForDeletionButtonLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EarmarkForDeletionButtonLarge_desc() As String
            Get
                Return ResourceManager.GetString("EarmarkForDeletionButtonLarge_desc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property emptyGalleryItem() As String
            Get
                Return ResourceManager.GetString("emptyGalleryItem", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property equal_sign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("equal_sign", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_bottom_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extend_bottom_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_bottom_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extend_bottom_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_left_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extend_left_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_left_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extend_left_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_right_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extend_right_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_right_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extend_right_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_top_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extend_top_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_top_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extend_top_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendToBottomEndButton() As String
            Get
                Return ResourceManager.GetString("ExtendToBottomEndButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendToBottomEndButton_st() As String
            Get
                Return ResourceManager.GetString("ExtendToBottomEndButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendToRightEndButton() As String
            Get
                Return ResourceManager.GetString("ExtendToRightEndButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendToRightEndButton_st() As String
            Get
                Return ResourceManager.GetString("ExtendToRightEndButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendToStartLeftButton() As String
            Get
                Return ResourceManager.GetString("ExtendToStartLeftButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendToStartLeftButton_st() As String
            Get
                Return ResourceManager.GetString("ExtendToStartLeftButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendToTopButton() As String
            Get
                Return ResourceManager.GetString("ExtendToTopButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendToTopButton_st() As String
            Get
                Return ResourceManager.GetString("ExtendToTopButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FillColorSMCheckBox() As String
            Get
                Return ResourceManager.GetString("FillColorSMCheckBox", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FirstShapeMustBeWritable() As String
            Get
                Return ResourceManager.GetString("FirstShapeMustBeWritable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrenchLanguageButton() As String
            Get
                Return ResourceManager.GetString("FrenchLanguageButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GalleryAllShapesAndTextboxes() As String
            Get
                Return ResourceManager.GetString("GalleryAllShapesAndTextboxes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GalleryUsualShapesLarge() As String
            Get
                Return ResourceManager.GetString("GalleryUsualShapesLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GermanLanguageButton() As String
            Get
                Return ResourceManager.GetString("GermanLanguageButton", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GradientLegend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GradientLegend", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property GroupShapeTables() As String
            Get
                Return ResourceManager.GetString("GroupShapeTables", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property growth_arrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("growth_arrow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property growth_bubble() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("growth_bubble", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property growth_bubble_legs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("growth_bubble_legs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property implication_chevrons() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("implication_chevrons", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property implication_triangle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("implication_triangle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property increase_margins_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("increase_margins_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property increase_margins_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("increase_margins_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property increase_paragraph_spacing_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("increase_paragraph_spacing_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property increase_paragraph_spacing_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("increase_paragraph_spacing_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property IncreaseMarginsButton() As String
            Get
                Return ResourceManager.GetString("IncreaseMarginsButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IncreaseParagraphSpacingButton() As String
            Get
                Return ResourceManager.GetString("IncreaseParagraphSpacingButton", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_above_title_tracker_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_above_title_tracker_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_above_title_tracker_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_above_title_tracker_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_breadcrumb_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_breadcrumb_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_breadcrumb_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_breadcrumb_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_footnote_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_footnote_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_footnote_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_footnote_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_page_number_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_page_number_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_page_number_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_page_number_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_shapetable_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_shapetable_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_shapetable_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_shapetable_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_source_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_source_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_source_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_source_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_sticker_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_sticker_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_sticker_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_sticker_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_subtitles_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_subtitles_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_subtitles_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_subtitles_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_title_tracker_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_title_tracker_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_title_tracker_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_title_tracker_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_usual_blocks_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_usual_blocks_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_usual_blocks_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_usual_blocks_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_usual_shape_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_usual_shape_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property insert_usual_shape_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_usual_shape_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property InsertAboveTitleTrackerButton() As String
            Get
                Return ResourceManager.GetString("InsertAboveTitleTrackerButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertAboveTitleTrackerButton_st() As String
            Get
                Return ResourceManager.GetString("InsertAboveTitleTrackerButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertBreadcrumbButton() As String
            Get
                Return ResourceManager.GetString("InsertBreadcrumbButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertBreadcrumbButton_st() As String
            Get
                Return ResourceManager.GetString("InsertBreadcrumbButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertChartTitleButton() As String
            Get
                Return ResourceManager.GetString("InsertChartTitleButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertChartTitleButton_st() As String
            Get
                Return ResourceManager.GetString("InsertChartTitleButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertColumnAfter() As String
            Get
                Return ResourceManager.GetString("InsertColumnAfter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertColumnAfter_st() As String
            Get
                Return ResourceManager.GetString("InsertColumnAfter_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertFootnoteButton() As String
            Get
                Return ResourceManager.GetString("InsertFootnoteButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertInShapeTableFirstPos() As String
            Get
                Return ResourceManager.GetString("InsertInShapeTableFirstPos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertInShapeTableLastPos() As String
            Get
                Return ResourceManager.GetString("InsertInShapeTableLastPos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertLegendButton() As String
            Get
                Return ResourceManager.GetString("InsertLegendButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertLegendButton_st() As String
            Get
                Return ResourceManager.GetString("InsertLegendButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertPageNumberButton() As String
            Get
                Return ResourceManager.GetString("InsertPageNumberButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertPageNumberButton_st() As String
            Get
                Return ResourceManager.GetString("InsertPageNumberButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertRowAfter() As String
            Get
                Return ResourceManager.GetString("InsertRowAfter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertRowAfter_st() As String
            Get
                Return ResourceManager.GetString("InsertRowAfter_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertShapeTableColAfter() As String
            Get
                Return ResourceManager.GetString("InsertShapeTableColAfter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertShapeTableRowAfter() As String
            Get
                Return ResourceManager.GetString("InsertShapeTableRowAfter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertSourceButton() As String
            Get
                Return ResourceManager.GetString("InsertSourceButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertStampButton() As String
            Get
                Return ResourceManager.GetString("InsertStampButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertStampButton_st() As String
            Get
                Return ResourceManager.GetString("InsertStampButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertSubtitlebButton() As String
            Get
                Return ResourceManager.GetString("InsertSubtitlebButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertSubtitlebButton_st() As String
            Get
                Return ResourceManager.GetString("InsertSubtitlebButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertTitledBoxButton() As String
            Get
                Return ResourceManager.GetString("InsertTitledBoxButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertTrackerButton() As String
            Get
                Return ResourceManager.GetString("InsertTrackerButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertTrackerButton_st() As String
            Get
                Return ResourceManager.GetString("InsertTrackerButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ItalianLanguageButton() As String
            Get
                Return ResourceManager.GetString("ItalianLanguageButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property KeyboardShortcutsListbutton() As String
            Get
                Return ResourceManager.GetString("KeyboardShortcutsListbutton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property KeyboardShortcutsListbutton_st() As String
            Get
                Return ResourceManager.GetString("KeyboardShortcutsListbutton_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_French_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_French_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_French_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_French_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_German_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_German_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_German_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_German_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_Italian_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_Italian_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_Italian_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_Italian_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_Spanish_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_Spanish_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_Spanish_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_Spanish_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_US_English_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_US_English_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property language_US_English_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("language_US_English_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lighting_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lighting_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lighting_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lighting_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LineColorSMCheckBox() As String
            Get
                Return ResourceManager.GetString("LineColorSMCheckBox", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LogInOffButton() As String
            Get
                Return ResourceManager.GetString("LogInOffButton", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property make_line_horizontal_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("make_line_horizontal_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property make_line_horizontal_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("make_line_horizontal_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property make_line_vertical_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("make_line_vertical_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property make_line_vertical_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("make_line_vertical_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property make_same_size_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("make_same_size_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property make_same_size_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("make_same_size_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MakeLineHorizontalButton() As String
            Get
                Return ResourceManager.GetString("MakeLineHorizontalButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MakeLineHorizontalButton_st() As String
            Get
                Return ResourceManager.GetString("MakeLineHorizontalButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MakeLineVerticalButton() As String
            Get
                Return ResourceManager.GetString("MakeLineVerticalButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MakeLineVerticalButton_st() As String
            Get
                Return ResourceManager.GetString("MakeLineVerticalButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MakeSameSizeButtonLarge() As String
            Get
                Return ResourceManager.GetString("MakeSameSizeButtonLarge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mark_for_deletion_on_slides_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mark_for_deletion_on_slides_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mark_for_deletion_on_slides_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mark_for_deletion_on_slides_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MenuMultiSlidesLarge() As String
            Get
                Return ResourceManager.GetString("MenuMultiSlidesLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MenuUsualBlocksLarge() As String
            Get
                Return ResourceManager.GetString("MenuUsualBlocksLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MenuUsualBlocksLarge_st() As String
            Get
                Return ResourceManager.GetString("MenuUsualBlocksLarge_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MergingText() As String
            Get
                Return ResourceManager.GetString("MergingText", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MergingTextTakesLong() As String
            Get
                Return ResourceManager.GetString("MergingTextTakesLong", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property minus_sign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minus_sign", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property moon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("moon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MoonLegend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoonLegend", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property multi_slides_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("multi_slides_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property multi_slides_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("multi_slides_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property multiply_sign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("multiply_sign", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MyCustomOfficeMenu() As String
            Get
                Return ResourceManager.GetString("MyCustomOfficeMenu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property negative_sign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("negative_sign", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NegativeHorizontalSpaceCopied() As String
            Get
                Return ResourceManager.GetString("NegativeHorizontalSpaceCopied", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NegativeVerticalSpaceCopied() As String
            Get
                Return ResourceManager.GetString("NegativeVerticalSpaceCopied", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property next_moon_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("next_moon_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property next_moon_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("next_moon_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NextMoonButton() As String
            Get
                Return ResourceManager.GetString("NextMoonButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoFlagsInserted() As String
            Get
                Return ResourceManager.GetString("NoFlagsInserted", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NonChevronsWillBeIgnored() As String
            Get
                Return ResourceManager.GetString("NonChevronsWillBeIgnored", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoShapesDeleted() As String
            Get
                Return ResourceManager.GetString("NoShapesDeleted", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoTitlesInTheDocument() As String
            Get
                Return ResourceManager.GetString("NoTitlesInTheDocument", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OnAverage() As String
            Get
                Return ResourceManager.GetString("OnAverage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParamBoldTextButton() As String
            Get
                Return ResourceManager.GetString("ParamBoldTextButton", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_data_from_Excel_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_data_from_Excel_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_data_from_Excel_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_data_from_Excel_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_horizontal_space_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_horizontal_space_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_horizontal_space_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_horizontal_space_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_location_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_location_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_location_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_location_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_to_slides_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_to_slides_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_to_slides_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_to_slides_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_vertical_space_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_vertical_space_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_vertical_space_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_vertical_space_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PasteDataFromTable() As String
            Get
                Return ResourceManager.GetString("PasteDataFromTable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PasteDataFromTable_st() As String
            Get
                Return ResourceManager.GetString("PasteDataFromTable_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PasteHorizontalSpaceButton() As String
            Get
                Return ResourceManager.GetString("PasteHorizontalSpaceButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PasteHorizontalSpaceButton_st() As String
            Get
                Return ResourceManager.GetString("PasteHorizontalSpaceButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PasteOnSlidesButtonLarge() As String
            Get
                Return ResourceManager.GetString("PasteOnSlidesButtonLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PasteOnSlidesButtonLarge_desc() As String
            Get
                Return ResourceManager.GetString("PasteOnSlidesButtonLarge_desc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PastePositionButton() As String
            Get
                Return ResourceManager.GetString("PastePositionButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PasteVerticalSpaceButton() As String
            Get
                Return ResourceManager.GetString("PasteVerticalSpaceButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PasteVerticalSpaceButton_st() As String
            Get
                Return ResourceManager.GetString("PasteVerticalSpaceButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PivotedShapeIgnored() As String
            Get
                Return ResourceManager.GetString("PivotedShapeIgnored", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PivotedShapesIgnored() As String
            Get
                Return ResourceManager.GetString("PivotedShapesIgnored", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property plus_sign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("plus_sign", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PlusMinusLegend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PlusMinusLegend", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rejoin_text_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rejoin_text_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rejoin_text_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rejoin_text_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RejoinTextButton() As String
            Get
                Return ResourceManager.GetString("RejoinTextButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RejoinTextButton_st() As String
            Get
                Return ResourceManager.GetString("RejoinTextButton_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property replace_text_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("replace_text_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property replace_text_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("replace_text_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ReplaceByDotsButton() As String
            Get
                Return ResourceManager.GetString("ReplaceByDotsButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReplaceByDotsButton_st() As String
            Get
                Return ResourceManager.GetString("ReplaceByDotsButton_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property resize_to_text_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("resize_to_text_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property resize_to_text_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("resize_to_text_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RoundedFlagsCB() As String
            Get
                Return ResourceManager.GetString("RoundedFlagsCB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RoundedFlagsCB_st() As String
            Get
                Return ResourceManager.GetString("RoundedFlagsCB_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RowHeader() As String
            Get
                Return ResourceManager.GetString("RowHeader", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property same_size_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("same_size_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scale_break() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scale_break", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ScaleLegend2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScaleLegend2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SeeDiagnosticsButton() As String
            Get
                Return ResourceManager.GetString("SeeDiagnosticsButton", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property select_similar_shapes_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("select_similar_shapes_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property select_similar_shapes_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("select_similar_shapes_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SelectAtLeastOneShape() As String
            Get
                Return ResourceManager.GetString("SelectAtLeastOneShape", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectAtLeastOneShapeFlags() As String
            Get
                Return ResourceManager.GetString("SelectAtLeastOneShapeFlags", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectAtLeastTwoShapes() As String
            Get
                Return ResourceManager.GetString("SelectAtLeastTwoShapes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectOneNonGroupedShape() As String
            Get
                Return ResourceManager.GetString("SelectOneNonGroupedShape", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectOneShape() As String
            Get
                Return ResourceManager.GetString("SelectOneShape", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectOneShapeWithText() As String
            Get
                Return ResourceManager.GetString("SelectOneShapeWithText", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectSimilarButton__btn() As String
            Get
                Return ResourceManager.GetString("SelectSimilarButton__btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectSimilarButton__btn_st() As String
            Get
                Return ResourceManager.GetString("SelectSimilarButton__btn_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectSlidesSendToBack() As String
            Get
                Return ResourceManager.GetString("SelectSlidesSendToBack", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectSlidesToPaste() As String
            Get
                Return ResourceManager.GetString("SelectSlidesToPaste", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectSlidesToSearchForDeletion() As String
            Get
                Return ResourceManager.GetString("SelectSlidesToSearchForDeletion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectStyleFileButton() As String
            Get
                Return ResourceManager.GetString("SelectStyleFileButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectTwoShapes() As String
            Get
                Return ResourceManager.GetString("SelectTwoShapes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectTwoShapesWithText() As String
            Get
                Return ResourceManager.GetString("SelectTwoShapesWithText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property send_to_backup_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("send_to_backup_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property send_to_backup_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("send_to_backup_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SendToBackUpButton() As String
            Get
                Return ResourceManager.GetString("SendToBackUpButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SendToBackUpButton_st() As String
            Get
                Return ResourceManager.GetString("SendToBackUpButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property shortcuts() As String
            Get
                Return ResourceManager.GetString("shortcuts", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SpanishLanguageButton() As String
            Get
                Return ResourceManager.GetString("SpanishLanguageButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SplitTextFinalBoxCount() As String
            Get
                Return ResourceManager.GetString("SplitTextFinalBoxCount", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StackShapesButton() As String
            Get
                Return ResourceManager.GetString("StackShapesButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StackShapesButton_st() As String
            Get
                Return ResourceManager.GetString("StackShapesButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StackShapesSelectionCount() As String
            Get
                Return ResourceManager.GetString("StackShapesSelectionCount", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StackShapesSelectionCountOne() As String
            Get
                Return ResourceManager.GetString("StackShapesSelectionCountOne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STsizingDialogBtn() As String
            Get
                Return ResourceManager.GetString("STsizingDialogBtn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property switch_positions_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("switch_positions_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property switch_positions_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("switch_positions_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property switch_text_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("switch_text_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property switch_text_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("switch_text_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SwitchTextButton() As String
            Get
                Return ResourceManager.GetString("SwitchTextButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SwitchTextButton_st() As String
            Get
                Return ResourceManager.GetString("SwitchTextButton_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SwithPositionButtonLarge() As String
            Get
                Return ResourceManager.GetString("SwithPositionButtonLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SwithPositionButtonLarge_st() As String
            Get
                Return ResourceManager.GetString("SwithPositionButtonLarge_st", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TelemetryCB() As String
            Get
                Return ResourceManager.GetString("TelemetryCB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TelemetryCB_st() As String
            Get
                Return ResourceManager.GetString("TelemetryCB_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property text_to_flag_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_to_flag_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property text_to_flag_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_to_flag_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property TextMandatoryInTheShape() As String
            Get
                Return ResourceManager.GetString("TextMandatoryInTheShape", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TextToFlagButton() As String
            Get
                Return ResourceManager.GetString("TextToFlagButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TextToFlagButton_st() As String
            Get
                Return ResourceManager.GetString("TextToFlagButton_st", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property title_tracker() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("title_tracker", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property titles_to_bullets_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("titles_to_bullets_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property titles_to_bullets_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("titles_to_bullets_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property TitlesToBulletsButtonLarge() As String
            Get
                Return ResourceManager.GetString("TitlesToBulletsButtonLarge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitlesToBulletsButtonLarge_desc() As String
            Get
                Return ResourceManager.GetString("TitlesToBulletsButtonLarge_desc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TrafficLegend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TrafficLegend", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property UserAccountReset() As String
            Get
                Return ResourceManager.GetString("UserAccountReset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsLanguageButton() As String
            Get
                Return ResourceManager.GetString("UsLanguageButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeCheckItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeCheckItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeChevronsItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeChevronsItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeCrossItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeCrossItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeCurvedArrow1Item() As String
            Get
                Return ResourceManager.GetString("UsualShapeCurvedArrow1Item", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeCurvedArrow2Item() As String
            Get
                Return ResourceManager.GetString("UsualShapeCurvedArrow2Item", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeCurvedArrow3Item() As String
            Get
                Return ResourceManager.GetString("UsualShapeCurvedArrow3Item", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeCurvedArrow4Item() As String
            Get
                Return ResourceManager.GetString("UsualShapeCurvedArrow4Item", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeDivideItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeDivideItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeEqualItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeEqualItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeGrowthBubbleItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeGrowthBubbleItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeGrowthBubbleSquaredItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeGrowthBubbleSquaredItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeMinusItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeMinusItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeMoonItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeMoonItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeMultiplyItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeMultiplyItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeNumericBubbleItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeNumericBubbleItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapePlusItem() As String
            Get
                Return ResourceManager.GetString("UsualShapePlusItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeScalebreakItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeScalebreakItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeStickerItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeStickerItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeTrackerItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeTrackerItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsualShapeTriangleItem() As String
            Get
                Return ResourceManager.GetString("UsualShapeTriangleItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property xShapesDeleted() As String
            Get
                Return ResourceManager.GetString("xShapesDeleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yellow_sticker() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yellow_sticker", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
