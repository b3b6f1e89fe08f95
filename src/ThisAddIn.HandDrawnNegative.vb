Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.PowerPoint
Imports System.Net.Http
Imports Microsoft.Identity.Client
Imports Newtonsoft.Json.Linq
Imports Microsoft.Office.Tools.Ribbon
Imports Newtonsoft.Json
Imports System.IO
Imports System.Net.WebRequestMethods
Imports Renci.SshNet
Imports Microsoft.Office.Tools
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.CompilerServices
Imports Stripe
Imports System.Net.Mime.MediaTypeNames
Imports System.Windows.Forms

Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Draws the negative cross as one freeform shape on the slide shown in the active editing
    ''' window and returns it. It returns Nothing, without logging or drawing, when access is not
    ''' granted or no editing window is found. Callers must test for Nothing before using the
    ''' result. Each call adds a new shape, so two calls leave two marks stacked on top of each
    ''' other once both are centred.
    ''' </summary>
    Function CreateHandDrawnNegative() As Microsoft.Office.Interop.PowerPoint.Shape

        ' This is checked before anything else. A user without access touches no window, writes no
        ' log entry and gets no shape.
        If AccessGranted = False Then Return Nothing

        ' The mark goes onto whichever slide this editing window is showing. A window of Nothing
        ' is caught by the check below, and the method then returns Nothing.
        Dim pptWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        ' Without a window there is no View to take a slide from, so the method stops here rather
        ' than failing on pptWindow.View below.
        If IsNothing(pptWindow) = True Then Return Nothing

        ' The log is written only after both checks pass, so the journal counts attempts that go
        ' on to draw, not refused ones. It is written before the shape is built, so an error
        ' raised during the build still leaves an entry.
        Log("CreateHandDrawnNegative", Journal.EntryType.Telemetry)

        ' Create a FreeformBuilder object to build hand-drawn comment
        Dim builder As FreeformBuilder
        ' View.Slide is typed Object, and CType throws InvalidCastException when the view holds
        ' anything other than a Slide; that exception leaves this method. The builder is bound to
        ' this slide's Shapes collection, so ConvertToShape below adds the mark to the same slide.
        ' Coordinates are in points from the slide's top-left corner. Every node falls within x
        ' 500.0131 to 524.623 and y 165.6646 to 188.5143. That makes the mark about 24.6 pt wide
        ' and 22.9 pt tall, roughly a third of an inch at 72 pt per inch. Only the offsets between
        ' nodes set its look; its final place comes from CenterShapeOnSlide.
        builder = CType(pptWindow.View.Slide, PowerPoint.Slide).Shapes.BuildFreeform(EditingType:=MsoEditingType.msoEditingAuto,
                                                             X1:=512.1813, Y1:=182.2165)

        'drawing path 1
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingAuto,
                                         x1:=511.8224F, y1:=182.7292F)
        ' This node has the same coordinates as the one above. Repeated points recur along the
        ' path, mostly as Smooth pairs where the outline turns back. Each pair adds a zero-length
        ' segment, so it changes nothing visible about the outline's length.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=511.8224F, y1:=182.7292F)
        ' Corner, Smooth and Auto are mixed along the path as recorded. With a line segment and no
        ' control points, each segment is straight whatever the editing type. The type only
        ' matters when the finished shape is edited by hand.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=511.3439F, y1:=183.4299F)
        ' The outer edge of the lower-left arm runs down and to the left from the start. This step
        ' is 0.4529 pt left and 0.6666 pt down, so its straight segment is about 0.81 pt long.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=510.891F, y1:=184.0965F)
        ' The x step is again 0.4529 pt, but the y step falls to 0.5981 pt, so the edge starts to
        ' lean toward the horizontal.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=510.4381F, y1:=184.6946F)
        ' This is the third x step of exactly 0.4529 pt in a row; dy falls further, to 0.5725 pt.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=509.9852F, y1:=185.2671F)
        ' The x step shrinks to 0.4187 pt, with 0.5127 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=509.5665F, y1:=185.7798F)
        ' The x step is 0.4187 pt again, while dy drops to 0.4785 pt.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=509.1478F, y1:=186.2583F)
        ' The step is 0.4102 pt left and 0.4188 pt down, close to a 45-degree line.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.7376F, y1:=186.6771F)
        ' Here the horizontal part, 0.4101 pt, first exceeds the vertical part, 0.3931 pt. From
        ' this node on the edge is flatter than 45 degrees.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.3275F, y1:=187.0702F)
        ' The step is 0.376 pt left and 0.3332 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=507.9515F, y1:=187.4034F)
        ' The x step stays at 0.376 pt while dy drops to 0.299 pt.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=507.5755F, y1:=187.7024F)
        ' The step is 0.3589 pt left and 0.2393 pt down. This x, 507.2166, recurs on the arm's
        ' upper edge 8.28 pt higher, at y 179.6615.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=507.2166F, y1:=187.9417F)
        ' The x step repeats 0.3589 pt; dy is only 0.2136 pt.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.8577F, y1:=188.1553F)
        ' The x step halves to 0.1794 pt, with 0.0855 pt down, so node spacing gets finer where
        ' the edge nears the bottom.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.6783F, y1:=188.2408F)
        ' The step is 0.171 pt left and 0.0598 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.5073F, y1:=188.3006F)
        ' The step is 0.1623 pt left and 0.077 pt down. Because the y steps vary like this, the
        ' edge is slightly wavy rather than a smooth curve.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.345F, y1:=188.3776F)
        ' The step is again 0.1623 pt left, with 0.0426 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.1827F, y1:=188.4202F)
        ' The step is 0.171 pt left and 0.0513 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.0117F, y1:=188.4715F)
        ' Node spacing shrinks as the edge flattens toward the bottom of the arm. For example,
        ' this step from the node above is about 0.15 pt.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.8665F, y1:=188.4801F)
        ' This node already sits at the lowest y, 188.5143. The Smooth node after it keeps that y
        ' and moves 0.1453 pt left, so the bottom is a short flat run.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.6956F, y1:=188.5143F)
        ' This is the bottom of the lower-left arm and the lowest point of the whole mark, at y
        ' 188.5143. The Smooth pair here and below is where the lower edge turns toward the arm's
        ' left tip.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=505.5503F, y1:=188.5143F)
        ' The path leaves this second copy of the bottom point heading left, and from here y gets
        ' smaller again.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=505.5503F, y1:=188.5143F)
        ' From here the edge rises leftward toward the tip at x 500.0131, the leftmost point of
        ' the mark.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.1914F, y1:=188.4972F)
        ' The edge now climbs to the left, 0.3504 pt left and 0.0599 pt up. The x here, 504.841,
        ' recurs on the arm's upper edge at y 182.0371.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.841F, y1:=188.4373F)
        ' The step is 0.3417 pt left and 0.0854 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.4993F, y1:=188.3519F)
        ' The step is 0.3504 pt left and 0.1196 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.1489F, y1:=188.2323F)
        ' The step is 0.3418 pt left and 0.171 pt up. The x steps along this end stay near 0.34 to
        ' 0.37 pt while the rise grows.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.8071F, y1:=188.0613F)
        ' The step is 0.3674 pt left and 0.1965 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.4397F, y1:=187.8648F)
        ' The step is 0.3418 pt left and 0.2221 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.0979F, y1:=187.6427F)
        ' The step is 0.3504 pt left and 0.2735 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=502.7475F, y1:=187.3692F)
        ' The step is 0.3418 pt left and 0.3161 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=502.4057F, y1:=187.0531F)
        ' The step is 0.3503 pt left and 0.3248 pt up, nearly 45 degrees.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=502.0554F, y1:=186.7283F)
        ' The rise, 0.3759 pt, now exceeds the 0.3248 pt left, so the end of the arm turns steeper
        ' than 45 degrees on its way to the tip.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=501.7306F, y1:=186.3524F)
        ' The step is 0.3503 pt left and 0.4273 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=501.3803F, y1:=185.9251F)
        ' The step is 0.3418 pt left and 0.4444 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=501.0385F, y1:=185.4807F)
        ' The step is 0.3504 pt left and 0.487 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=500.6881F, y1:=184.9937F)
        ' The step is 0.3332 pt left and 0.5213 pt up. The step into the tip after it is steeper
        ' still: 0.3418 pt left and 0.5554 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=500.3549F, y1:=184.4724F)
        ' This is the left tip of the lower-left arm. The arm's end runs from (505.5503, 188.5143)
        ' to here, about 7.2 pt across (dx 5.54, dy 4.60).
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=500.0131F, y1:=183.917F)
        ' From this second copy of the tip the path jumps 0.5383 pt right and only 0.0256 pt down.
        ' That sharply reverses the up-and-left direction it arrived in.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=500.0131F, y1:=183.917F)
        ' This starts the upper edge of the lower-left arm. It heads right and up toward the inner
        ' corner on the left of the centre.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=500.5514F, y1:=183.9426F)
        ' This repeats the node above. Together the two open the upper edge after the turn at the
        ' tip.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=500.5514F, y1:=183.9426F)
        ' This step is purely horizontal, 0.1966 pt to the right, with y staying at 183.9426.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=500.748F, y1:=183.9426F)
        ' The step is 0.2136 pt right and 0.0171 pt up, the start of a slow rise.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=500.9616F, y1:=183.9255F)
        ' The step is 0.1965 pt right and 0.0256 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=501.1581F, y1:=183.8999F)
        ' The step is 0.2051 pt right and 0.0341 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=501.3632F, y1:=183.8658F)
        ' The x step doubles to 0.4102 pt, twice the one before, with 0.0856 pt up. Node spacing
        ' widens along this straighter part of the edge.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=501.7734F, y1:=183.7802F)
        ' The step is 0.4186 pt right and 0.1367 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=502.192F, y1:=183.6435F)
        ' The step is 0.4359 pt right and 0.1794 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=502.6279F, y1:=183.4641F)
        ' The step is 0.4358 pt right and 0.2136 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.0637F, y1:=183.2505F)
        ' The x step stays at 0.4358 pt, with 0.2393 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.4995F, y1:=183.0112F)
        ' The step is 0.4358 pt right and 0.282 pt up. This node shares y 182.7292 with the first
        ' added node, 7.8871 pt to its right at x 511.8224.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.9353F, y1:=182.7292F)
        ' The step is 0.4529 pt right and 0.3332 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.3882F, y1:=182.396F)
        ' The step is 0.4528 pt right and 0.3589 pt up. The lower edge passes this same x at y
        ' 188.4373, so the arm spans 6.4 pt vertically here.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.841F, y1:=182.0371F)
        ' The step is 0.47 pt right and 0.4102 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.311F, y1:=181.6269F)
        ' This Smooth node lies amid Corner nodes on a straight stretch; the step into it is
        ' 0.4614 pt right and 0.4358 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=505.7724F, y1:=181.1911F)
        ' The step is 0.4871 pt right and 0.4614 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.2595F, y1:=180.7297F)
        ' Here the rise, 0.5299 pt, passes the 0.4614 pt across, so the edge steepens as it nears
        ' the inner corner.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.7209F, y1:=180.1998F)
        ' The step is 0.4957 pt right and 0.5383 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=507.2166F, y1:=179.6615F)
        ' The step is 0.4871 pt right and 0.6067 pt up. The longer step into the inner corner
        ' follows.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=507.7037F, y1:=179.0548F)
        ' This is the inner corner left of the centre, where the lower-left and upper-left arms
        ' meet. The step into it is about 1.05 pt (dx 0.658, dy 0.820), longer than the steps
        ' around it.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.3617F, y1:=178.2345F)
        ' This starts the lower edge of the upper-left arm. It runs up and left to the arm's left
        ' point at (503.9267, 170.8088).
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=507.5072F, y1:=177.3031F)
        ' The step from the inner corner to this Smooth pair is about 1.26 pt (0.8545 pt left,
        ' 0.9314 pt up). The path turns there from heading up and right to heading up and left.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=507.5072F, y1:=177.3031F)
        ' This is one of the few Auto nodes on the path. Like every other node it has no control
        ' points, so the segment into it is still straight.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingAuto,
                                         x1:=507.0798F, y1:=176.8331F)
        ' The step is 0.4186 pt left and 0.4614 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.6612F, y1:=176.3717F)
        ' The step is 0.376 pt left and 0.47 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.2852F, y1:=175.9017F)
        ' The step is 0.3418 pt left and 0.4358 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.9434F, y1:=175.4659F)
        ' The step is 0.3161 pt left, and the rise is again 0.4358 pt.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.6273F, y1:=175.0301F)
        ' This is the third rise of 0.4358 pt in a row, while the x step keeps shrinking, here to
        ' 0.3077 pt. The edge bends toward vertical.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.3196F, y1:=174.5943F)
        ' The step is 0.2649 pt left and 0.4187 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.0547F, y1:=174.1756F)
        ' The step is 0.2308 pt left and 0.4102 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.8239F, y1:=173.7654F)
        ' The step is 0.205 pt left and 0.4016 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.6189F, y1:=173.3638F)
        ' This Auto node sits in a run of Corner nodes. The step into it is 0.1794 pt left and
        ' 0.3931 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingAuto,
                                         x1:=504.4395F, y1:=172.9707F)
        ' The step is 0.171 pt left and 0.376 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.2685F, y1:=172.5947F)
        ' The step is 0.1196 pt left, with the same 0.376 pt rise.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.1489F, y1:=172.2187F)
        ' The step is 0.1025 pt left and 0.3759 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.0464F, y1:=171.8428F)
        ' The step is only 0.0599 pt left and 0.3419 pt up, so the edge is now almost vertical.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.9865F, y1:=171.5009F)
        ' The step is 0.0512 pt left and 0.3503 pt up. The next node moves a further 0.0086 pt
        ' left.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.9353F, y1:=171.1506F)
        ' This is the left point of the upper-left arm. Its two Smooth nodes mark where the
        ' outline turns upward along the arm's end.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth, x1:=503.9267F,
                                         y1:=170.8088F)
        ' After this pair, x starts to grow again. 503.9267 is the smallest x on this arm's
        ' outline.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth, x1:=503.9267F,
                                         y1:=170.8088F)
        ' The step is 0.0086 pt right and 0.2734 pt up. It returns to x 503.9353, the same x as
        ' the node 0.3418 pt below the left point.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.9353F, y1:=170.5354F)
        ' The step is 0.0512 pt right and 0.282 pt up, back to x 503.9865 on the way up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=503.9865F, y1:=170.2534F)
        ' The step is 0.077 pt right and 0.2906 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.0635F, y1:=169.9628F)
        ' The step is 0.1025 pt right and 0.299 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.166F, y1:=169.6638F)
        ' The step is 0.1368 pt right and 0.2992 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.3028F, y1:=169.3646F)
        ' The step is 0.1793 pt right and 0.299 pt up. The rise holds near 0.3 pt while the x step
        ' grows, so the outer edge curves over toward the top.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.4821F, y1:=169.0656F)
        ' The step is 0.1966 pt right and 0.3161 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.6787F, y1:=168.7495F)
        ' The step is 0.2222 pt right and 0.3163 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=504.9009F, y1:=168.4332F)
        ' The step is 0.2734 pt right and 0.3161 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.1743F, y1:=168.1171F)
        ' The step is 0.282 pt right and 0.3332 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.4563F, y1:=167.7839F)
        ' The step is 0.3161 pt right and 0.3419 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=505.7724F, y1:=167.442F)
        ' The step is 0.3589 pt right and 0.3503 pt up. From here the x step is larger than the
        ' rise.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.1313F, y1:=167.0917F)
        ' The step is 0.376 pt right and 0.3419 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.5073F, y1:=166.7498F)
        ' The step is 0.4273 pt right and 0.3674 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=506.9346F, y1:=166.3824F)
        ' The step is 0.4358 pt right and 0.3589 pt up. The step into the top is 0.4786 pt right,
        ' with the same 0.3589 pt rise.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=507.3704F, y1:=166.0235F)
        ' This is the top of the upper-left arm at y 165.6646, the highest point of the whole
        ' mark.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=507.849F, y1:=165.6646F)
        ' From this second copy of the top, the path turns sharply: 0.0768 pt right and 0.4785 pt
        ' down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=507.849F, y1:=165.6646F)
        ' From the top, the outline runs down and right along the inner edge of the arm to the
        ' corner above the centre.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=507.9258F, y1:=166.1431F)
        ' The step is 0.1026 pt right and 0.47 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.0284F, y1:=166.6131F)
        ' The step is 0.111 pt right and 0.4615 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.1394F, y1:=167.0746F)
        ' The step is 0.1282 pt right and 0.4871 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.2676F, y1:=167.5617F)
        ' The step is 0.1539 pt right and 0.4614 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.4215F, y1:=168.0231F)
        ' The step is 0.1623 pt right and 0.47 pt down. The drop along this edge stays between
        ' about 0.45 and 0.49 pt per node.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.5838F, y1:=168.4931F)
        ' The step is 0.188 pt right and 0.4614 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.7718F, y1:=168.9545F)
        ' The x step repeats 0.188 pt, with 0.4529 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=508.9598F, y1:=169.4074F)
        ' The step is 0.2308 pt right and 0.47 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=509.1906F, y1:=169.8774F)
        ' The step is 0.2391 pt right and 0.4614 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=509.4297F, y1:=170.3388F)
        ' The step is 0.2394 pt right and 0.4529 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=509.6691F, y1:=170.7917F)
        ' The step is 0.2734 pt right and 0.4614 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=509.9425F, y1:=171.2531F)
        ' The step is 0.2991 pt right and 0.453 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=510.2416F, y1:=171.7061F)
        ' The step is 0.299 pt right and 0.4528 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=510.5406F, y1:=172.1589F)
        ' The step is 0.3162 pt right and 0.4529 pt down. This node's y, 172.6118, recurs across
        ' the corner 2.179 pt to the right, at x 513.0358.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=510.8568F, y1:=172.6118F)
        ' The step is 0.3504 pt right and 0.4529 pt down, the last step before the longer one into
        ' the corner above the centre.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=511.2072F, y1:=173.0647F)
        ' This is the inner corner above the centre, where the upper-left and upper-right arms
        ' meet. The step into it is about 1.18 pt (dx 0.735, dy 0.931).
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=511.942F, y1:=173.9961F)
        ' This starts the upper-right arm. Its edge rises to the right toward the top near
        ' (519.9488, 168.006).
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=512.5317F, y1:=173.2442F)
        ' The step from the corner to this Smooth pair is about 0.96 pt (0.5897 pt right, 0.7519
        ' pt up). It turns the path from down-right to up-right.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=512.5317F, y1:=173.2442F)
        ' The step is 0.5041 pt right and 0.6324 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=513.0358F, y1:=172.6118F)
        ' The step is 0.5042 pt right and 0.6067 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=513.54F, y1:=172.0051F)
        ' The step is 0.4956 pt right and 0.5383 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=514.0356F, y1:=171.4668F)
        ' The x step repeats 0.4956 pt, with 0.5127 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=514.5312F, y1:=170.9541F)
        ' This step is exactly 0.4786 pt both right and up, a true 45-degree segment.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=515.0098F, y1:=170.4755F)
        ' The step is 0.4785 pt right and 0.4186 pt up. From here the edge flattens as it
        ' approaches the arm's top.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=515.4883F, y1:=170.0569F)
        ' The step is 0.47 pt right and 0.3931 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=515.9583F, y1:=169.6638F)
        ' The x step repeats 0.47 pt, with 0.3504 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=516.4283F, y1:=169.3134F)
        ' The step is 0.4614 pt right and 0.2991 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=516.8897F, y1:=169.0143F)
        ' The step is 0.4528 pt right and 0.2648 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=517.3425F, y1:=168.7495F)
        ' The step is 0.4529 pt right and 0.2308 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=517.7954F, y1:=168.5187F)
        ' The step is 0.4359 pt right and 0.1794 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.2313F, y1:=168.3393F)
        ' The x step halves to 0.2221 pt, with 0.0769 pt up, so spacing gets finer near the flat
        ' top.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.4534F, y1:=168.2624F)
        ' The step is 0.2137 pt right and 0.0684 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.6671F, y1:=168.194F)
        ' The step is 0.2221 pt right and 0.0598 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.8892F, y1:=168.1342F)
        ' The step is 0.2136 pt right and 0.0513 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.1028F, y1:=168.0829F)
        ' The step is 0.2137 pt right and 0.0256 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.3165F, y1:=168.0573F)
        ' The step is 0.205 pt right and 0.0342 pt up. This node's y, 168.0231, recurs 0.735 pt to
        ' the right, just past the top.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.5215F, y1:=168.0231F)
        ' The step is 0.2137 pt right and 0.0171 pt up. The step into the top is 0.2136 pt right
        ' and perfectly level.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.7352F, y1:=168.006F)
        ' This is the top of the upper-right arm. It sits about 2.34 pt lower than the top of the
        ' upper-left arm (168.006 against 165.6646), so the two upper arms are not mirror images.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=519.9488F, y1:=168.006F)
        ' After this second copy of the top, y starts to grow again, so the outline begins its
        ' descent toward the right tip.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=519.9488F, y1:=168.006F)
        ' The step is 0.3077 pt right and 0.0171 pt down. It returns to y 168.0231, the level last
        ' seen 0.735 pt to the left.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.2565F, y1:=168.0231F)
        ' The step is 0.3161 pt right and 0.0427 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.5726F, y1:=168.0658F)
        ' The step is 0.3076 pt right and 0.077 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.8802F, y1:=168.1428F)
        ' The step is 0.282 pt right and 0.111 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.1622F, y1:=168.2538F)
        ' The step is 0.2906 pt right and 0.1452 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.4528F, y1:=168.399F)
        ' The step is 0.2649 pt right and 0.171 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.7177F, y1:=168.57F)
        ' The step is 0.2563 pt right and 0.1879 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.974F, y1:=168.7579F)
        ' The step is 0.2564 pt right and 0.2479 pt down, nearly 45 degrees.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.2304F, y1:=169.0058F)
        ' The step is 0.2392 pt right and 0.2478 pt down. From here the drop exceeds the x step.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.4696F, y1:=169.2536F)
        ' The step is 0.2307 pt right and 0.3076 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.7003F, y1:=169.5612F)
        ' The step is 0.2222 pt right and 0.3162 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.9225F, y1:=169.8774F)
        ' The step is 0.2137 pt right and 0.3589 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.1362F, y1:=170.2363F)
        ' The step is 0.205 pt right and 0.3931 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.3412F, y1:=170.6294F)
        ' The step is 0.1795 pt right and 0.4186 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.5207F, y1:=171.048F)
        ' The step is 0.1965 pt right and 0.4359 pt down. The step into the tip is 0.1709 pt right
        ' and 0.4785 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.7172F, y1:=171.4839F)
        ' This is the right tip of the upper-right arm. The next three Smooth nodes lie within 0.6
        ' pt of it and finish the turn before the edge heads back toward the centre.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=523.8881F, y1:=171.9624F)
        ' 523.8881 is the largest x on the upper-right arm. The lower-right arm reaches further,
        ' to 524.623.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=523.8881F, y1:=171.9624F)
        ' This step reverses direction, 0.3332 pt left and 0.0256 pt up, and starts the arm's
        ' inner edge.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=523.5549F, y1:=171.9368F)
        ' The step is 0.2222 pt left and 0.0171 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=523.3327F, y1:=171.9197F)
        ' This repeats the node above. Its y, 171.9197, is the highest point of the inner edge
        ' before it starts to fall toward the centre.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=523.3327F, y1:=171.9197F)
        ' The step is level, 0.1538 pt to the left.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.1789F, y1:=171.9197F)
        ' The step is 0.1624 pt left and 0.0256 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.0165F, y1:=171.9453F)
        ' The step is 0.1709 pt left and 0.0341 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.8456F, y1:=171.9794F)
        ' The step is 0.1624 pt left and 0.0428 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.6832F, y1:=172.0222F)
        ' The step is 0.1794 pt left, with the same 0.0428 pt drop.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.5038F, y1:=172.065F)
        ' The step is 0.1965 pt left and 0.0768 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.3073F, y1:=172.1418F)
        ' The x step doubles to 0.3931 pt, with 0.171 pt down, as node spacing widens along the
        ' straighter inner edge.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.9142F, y1:=172.3128F)
        ' The step is 0.4357 pt left and 0.2221 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.4785F, y1:=172.5349F)
        ' The step is 0.453 pt left and 0.2734 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.0255F, y1:=172.8083F)
        ' The step is 0.4956 pt left and 0.3162 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.5299F, y1:=173.1245F)
        ' The step is 0.5127 pt left and 0.376 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=520.0172F, y1:=173.5005F)
        ' This Smooth pair sits in the middle of the inner edge of the upper-right arm rather than
        ' at a turn. The outline passes straight through it.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=520.0172F, y1:=173.5005F)
        ' The step is 0.5213 pt left and 0.4016 pt down, the widest x step on this edge.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.4959F, y1:=173.9021F)
        ' The step is 0.4956 pt left and 0.4102 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.0003F, y1:=174.3123F)
        ' The step is 0.4871 pt left and 0.4358 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.5132F, y1:=174.7481F)
        ' The step is 0.4614 pt left, with the same 0.4358 pt drop.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.0518F, y1:=175.1839F)
        ' The step is 0.4358 pt left and 0.4444 pt down. Here the drop first exceeds the x step.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=517.616F, y1:=175.6283F)
        ' The step is 0.4273 pt left and 0.4699 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=517.1887F, y1:=176.0982F)
        ' The step is 0.3844 pt left and 0.4615 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=516.8043F, y1:=176.5597F)
        ' The step is 0.376 pt left and 0.4956 pt down, the last before the longer step into the
        ' corner right of the centre.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=516.4283F, y1:=177.0553F)
        ' This is the inner corner right of the centre, where the upper-right and lower-right arms
        ' meet. The step into it is about 1.25 pt (dx 0.744, dy 1.000).
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=515.6848F, y1:=178.055F)
        ' This starts the upper edge of the lower-right arm. It runs right and down to the tip at
        ' x 524.623, the rightmost point of the mark.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=516.394F, y1:=178.7472F)
        ' The step from the corner to this Smooth pair is about 0.99 pt (0.7092 pt right, 0.6922
        ' pt down). It turns the path from down-left to down-right.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=516.394F, y1:=178.7472F)
        ' The step is 0.4957 pt right and 0.4615 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=516.8897F, y1:=179.2087F)
        ' The step is 0.4956 pt right and 0.4357 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=517.3853F, y1:=179.6444F)
        ' The x step is again 0.4956 pt, with 0.3931 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=517.8809F, y1:=180.0375F)
        ' This is the fourth equal x step of 0.4956 pt, with 0.376 pt down. The drop shrinks
        ' steadily, so the edge flattens toward the tip.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.3765F, y1:=180.4135F)
        ' The x step grows to 0.5127 pt, with 0.3418 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.8892F, y1:=180.7553F)
        ' The step is 0.5127 pt right and 0.3162 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.4019F, y1:=181.0715F)
        ' The step is 0.5128 pt right and 0.2905 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.9147F, y1:=181.362F)
        ' The step is 0.5126 pt right and 0.2563 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.4273F, y1:=181.6183F)
        ' The step is 0.5128 pt right and 0.2052 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.9401F, y1:=181.8235F)
        ' The step is 0.5213 pt right and 0.1965 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.4614F, y1:=182.02F)
        ' The step is 0.5126 pt right and 0.1624 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.974F, y1:=182.1824F)
        ' The step is 0.5298 pt right and 0.1367 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.5038F, y1:=182.3191F)
        ' The step is 0.5212 pt right and 0.1111 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.025F, y1:=182.4302F)
        ' The step is 0.5299 pt right and 0.0683 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.5549F, y1:=182.4985F)
        ' The step is 0.5298 pt right and 0.0513 pt down. The step into the tip is 0.5383 pt right
        ' and only 0.0085 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=524.0847F, y1:=182.5498F)
        ' This is the right tip of the lower-right arm. Its Smooth pair marks the turn onto the
        ' arm's end.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=524.623F, y1:=182.5583F)
        ' The path leaves this second copy of the tip 0.282 pt left and 0.5555 pt down, a sharp
        ' turn from the nearly level approach.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=524.623F, y1:=182.5583F)
        ' From the tip, the outline runs down and left along the arm's end toward its bottom.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=524.341F, y1:=183.1138F)
        ' The step is 0.2905 pt left and 0.5297 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=524.0505F, y1:=183.6435F)
        ' The step is 0.2991 pt left and 0.4956 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.7514F, y1:=184.1391F)
        ' The step is 0.2905 pt left and 0.4529 pt down. The step into the Auto node after it is
        ' 0.2991 pt left and 0.4017 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=523.4609F, y1:=184.592F)
        ' This is an Auto node in the middle of the arm's end. As with the other Auto nodes, the
        ' segment into it stays straight.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingAuto,
                                         x1:=523.1618F, y1:=184.9937F)
        ' The step is 0.2991 pt left and 0.3931 pt down. The x step along this end stays close to
        ' 0.3 pt while the drop shrinks.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.8627F, y1:=185.3868F)
        ' The step is 0.282 pt left and 0.3503 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.5807F, y1:=185.7371F)
        ' The step is 0.3076 pt left and 0.299 pt down. From here the edge is flatter than 45
        ' degrees.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=522.2731F, y1:=186.0361F)
        ' The step is 0.2991 pt left and 0.265 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.974F, y1:=186.3011F)
        ' The step is 0.299 pt left and 0.2478 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.675F, y1:=186.5489F)
        ' This Smooth node lies mid-curve. The step into it is 0.3162 pt left and 0.1879 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=521.3588F, y1:=186.7368F)
        ' The step is 0.2991 pt left and 0.171 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=521.0597F, y1:=186.9078F)
        ' The step is 0.2991 pt left and 0.1196 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.7606F, y1:=187.0274F)
        ' The step is 0.3162 pt left and 0.0854 pt down.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.4444F, y1:=187.1128F)
        ' The step is 0.3076 pt left and 0.0599 pt down. This node's y, 187.1727, recurs 0.5982 pt
        ' to the left, just past the bottom.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=520.1368F, y1:=187.1727F)
        ' The step is 0.1623 pt left and 0.0171 pt down. The step into the bottom is a level
        ' 0.1539 pt to the left.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.9745F, y1:=187.1898F)
        ' This is the bottom of the lower-right arm at y 187.1898, about 1.3 pt above the bottom
        ' of the lower-left arm.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=519.8206F, y1:=187.1898F)
        ' After this second copy of the bottom, y decreases again as the outline heads back toward
        ' the centre.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=519.8206F, y1:=187.1898F)
        ' From the bottom, the outline runs up and left along the lower edge of the arm, back
        ' toward the centre.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.5386F, y1:=187.1727F)
        ' The step is 0.3161 pt left and 0.0428 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=519.2225F, y1:=187.1299F)
        ' The step is 0.3162 pt left and 0.0768 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.9063F, y1:=187.0531F)
        ' The step is 0.3332 pt left and 0.1026 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.5731F, y1:=186.9505F)
        ' The step is 0.3589 pt left and 0.1538 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=518.2142F, y1:=186.7967F)
        ' The x step repeats 0.3589 pt, with 0.1624 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=517.8553F, y1:=186.6343F)
        ' The step is 0.3931 pt left and 0.1965 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=517.4622F, y1:=186.4378F)
        ' This Smooth node sits on a straight run. The step into it is 0.393 pt left and 0.2393 pt
        ' up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=517.0692F, y1:=186.1985F)
        ' The step is 0.4188 pt left and 0.2563 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=516.6504F, y1:=185.9422F)
        ' The x step repeats 0.4188 pt, with 0.2991 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=516.2316F, y1:=185.6431F)
        ' The step is 0.4528 pt left and 0.3162 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=515.7788F, y1:=185.3269F)
        ' The step is 0.47 pt left and 0.3589 pt up.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=515.3088F, y1:=184.968F)
        ' The step is 0.4785 pt left and 0.376 pt up. The final node after it is 0.4786 pt left
        ' and 0.4187 pt up, so the edge keeps steepening toward the start point.
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingCorner,
                                         x1:=514.8303F, y1:=184.592F)
        ' This is the last node, on the lower edge of the lower-right arm. It lies 2.17 pt right
        ' of and 1.96 pt below the start point (512.1813, 182.2165).
        builder.AddNodes(SegmentType:=MsoSegmentType.msoSegmentLine,
                                         EditingType:=MsoEditingType.msoEditingSmooth,
                                         x1:=514.3517F, y1:=184.1733F)

        ' ConvertToShape adds the finished outline to the slide taken above and returns it; the
        ' builder is not used afterwards. No fill or line formatting is set here, so the shape
        ' keeps whatever PowerPoint gives a new freeform.
        Dim shp As Shape = builder.ConvertToShape()

        ' This moves the mark from where the node coordinates put it, around (512, 177), to the
        ' centre of the slide. Because of that, the coordinates above need no change for a
        ' different slide size.
        CenterShapeOnSlide(shp)

        ' The shape is already on the slide when it is returned. A caller that ignores the result
        ' still leaves the mark in the deck.
        Return shp

    End Function

End Class
