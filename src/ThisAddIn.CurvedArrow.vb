' Draws a fixed curved-arrow outline on the slide in the active editing window and returns it as a
' new shape. The outline is a closed polygon built from hard-coded slide coordinates with a
' FreeformBuilder, so every arrow has the same size and proportions. After the shape is built it
' is passed to CenterShapeOnSlide, so the coordinates fix the arrow's outline rather than where it
' ends up.
Option Strict On


Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32

Imports Newtonsoft.Json.Linq

Imports PowerPointLabs.ActionFramework.Common.Log
Imports PowerPointLabs.EmbeddedFontsTagsManager

Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Returns Nothing when access is not granted or no editing window is active, so callers must
    ''' handle a missing shape.
    ''' </summary>
    Private Function GenerateCurvedArrow() As PowerPoint.Shape
        If Not AccessGranted Then Return Nothing
        Dim curPDW = GetActiveEditingDocWindow()
        If IsNothing(curPDW) Then Return Nothing
        ' Telemetry is logged only after both guards pass, so rejected calls leave no log entry.
        Utilities.Log("GenerateCurvedArrow", Journal.EntryType.Telemetry)

        Dim freeformBuilder As PowerPoint.FreeformBuilder

        ' The builder's start point (487.7587, 252.5706) is the upper back corner of the
        ' arrowhead, and the last node returns to it to close the outline.
        freeformBuilder = DirectCast(curPDW.View.Slide, PowerPoint.Slide).Shapes.BuildFreeform(
            MsoEditingType.msoEditingAuto, 487.7587, 252.5706)

        ' Arrowhead tip. The head runs from the upper corner at y 252.57 to the lower corner at y
        ' 269.85 on the next line, which is about 17.3 points tall.
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 507.8347, 258.2068, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 490.5041, 269.8495, 0, 0, 0, 0)
        ' Steps from the lower arrowhead corner in to where the lower edge of the shaft starts (y
        ' 265.067). Without this step the head and shaft would not join.
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 489.7442, 265.067, 0, 0, 0, 0)
        ' These nodes trace the lower edge of the shaft, sweeping left and down to the tail at
        ' (453.6113, 290.3578). Every segment is a straight line with a corner node, so the curve
        ' is approximated by many short chords. Adding or removing points changes how smooth it
        ' looks.
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 486.521, 265.7057, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 483.3126, 266.4369, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 480.2118, 267.3091, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 477.2089, 268.2608, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 474.3038, 269.2917, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 471.5113, 270.4947, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 468.8117, 271.7461, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 466.3812, 273.0813, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 464.1317, 274.4826, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 461.9751, 275.9324, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 460.0876, 277.466, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 458.3762, 279.035, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 457.0072, 280.6127, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 455.8192, 282.2566, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 454.8856, 283.8918, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 454.1231, 285.5313, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 453.6981, 287.149, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 453.5276, 288.7578, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 453.6113, 290.3578, 0, 0, 0, 0)
        ' The upper edge of the shaft starts here and runs back right and up toward the head. At
        ' the tail the two edges are about 1.9 points apart (290.36 versus 288.49). Near the head
        ' they are about 8.1 points apart (265.07 versus 256.95), so the shaft tapers toward the
        ' tail.
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 453.4002, 288.4933, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 453.3605, 286.6332, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 453.4919, 284.7776, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 453.8727, 282.8823, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 454.4297, 281.0223, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 455.0746, 279.1799, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 456.0572, 277.3155, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 457.0494, 275.5129, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 458.3059, 273.7632, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 459.6504, 272.0312, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 461.1758, 270.3653, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 462.8824, 268.7655, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 464.6035, 267.2583, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 466.584, 265.7732, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 468.6672, 264.3983, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 470.8483, 263.1027, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 473.2153, 261.9041, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 475.5138, 260.8113, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 477.9983, 259.8156, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 480.5023, 258.9432, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 483.1091, 258.181, 0, 0, 0, 0)
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 485.7306, 257.5114, 0, 0, 0, 0)
        ' Last point on the upper edge, where the shaft meets the back of the arrowhead just below
        ' the start point.
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 488.4549, 256.9521, 0, 0, 0, 0)
        ' Repeats the start coordinates so the polygon closes. If these are edited, they must
        ' still match the BuildFreeform start point, or the outline will not close there.
        freeformBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 487.7587, 252.5706, 0, 0, 0, 0)

        ' Turns the collected nodes into a real shape on the same slide.
        Dim shape As PowerPoint.Shape = freeformBuilder.ConvertToShape()
        ' Called before the shape is returned, so the caller gets the shape after this adjustment.
        CenterShapeOnSlide(shape)

        Return shape

    End Function

End Class
