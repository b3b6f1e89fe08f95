Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Tools.Ribbon


Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase


    ''' <summary>
    ''' Draws a check-mark freeform on the slide in the active editing window and centers it. It
    ''' needs AccessGranted to be True and a window to be returned. Each call adds a new shape and
    ''' never reuses an existing one.
    ''' </summary>
    Public Sub CreateCheckShape()


        ' When access is not granted the method does nothing at all: no message, no log entry, no
        ' shape.
        If AccessGranted = True Then

            ' The window is kept in a local so it can be tested for Nothing before any of its
            ' members are read, and its View is read only once, after the log entry.
            Dim CurrentDocWin As DocumentWindow
            ' The window returned here can be Nothing, and the check below turns that case into an
            ' early return instead of an error further down.
            CurrentDocWin = GetActiveEditingDocWindow()

            ' A missing editing window ends the command before logging, so nothing is recorded and
            ' no shape is made.
            If IsNothing(CurrentDocWin) Then
                ' This is the only early return inside the access check. Past it, the method
                ' either finishes with a new shape or throws.
                Exit Sub
            End If


            ' The event is logged before any drawing. It is recorded even if the cast or a node
            ' call below throws, so one entry means one attempt, not one shape.
            Utilities.Log("CreateCheckShape", Journal.EntryType.Telemetry)

            ' The builder works in slide points, with (0,0) at the top-left of the slide and y
            ' growing downward. The outline spans x 243.0 to 271.0 and y 137.0 to 164.0, so the
            ' finished shape is about 28 points wide by 27 points tall. Moving every point by the
            ' same amount only moves where the shape first appears. Scaling x and y alike resizes
            ' the mark without changing its proportions.
            With CType(CurrentDocWin.View.Slide, Slide).Shapes.BuildFreeform(MsoEditingType.msoEditingAuto, 270.2908F, 137.0F)
                ' The node order traces the outline once around. From the top-right tip it runs
                ' down-left along the long stroke to the bottom point (249.29, 164.0). It then
                ' climbs to the left tip (243.0, 153.45), returns across to the inner corner
                ' (251.08, 156.82), and goes back up-right toward the start. Reordering nodes
                ' changes which points are joined and can make the outline cross itself.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 271.0F, 138.0205F, 0, 0, 0, 0)
                ' This node repeats the exact point of the one above, so the segment between them
                ' has zero length. Back-to-back identical pairs like this occur several times
                ' below, and each pair uses msoEditingAuto.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 271.0F, 138.0205F, 0, 0, 0, 0)
                ' Every call appends one node joined to the one before by an msoSegmentLine, so
                ' the edge is built from straight pieces. This first real step is small: 0.54
                ' points left and 0.43 down (271.0 to 270.4566, 138.0205 to 138.4511). That is why
                ' so many nodes are needed for the edge to read as smooth.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 270.4566F, 138.4511F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 269.9131F, 138.9005F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 269.3421F, 139.3967F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 268.7802F, 139.8928F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 268.2F, 140.4358F, 0, 0, 0, 0)
                ' On this outer edge of the long stroke, each node has a smaller x and a larger y
                ' than the node before, apart from the repeated pairs. The edge therefore runs
                ' steadily down-left, and a node placed out of that order would show as a notch.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 267.6198F, 141.0069F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 267.0395F, 141.5968F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 266.4408F, 142.2146F, 0, 0, 0, 0)
                ' At y 142.87 this edge is at x 265.8329, and the return path passes the same y at
                ' x 262.4987. The stroke is therefore about 3.3 points thick near its top.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 265.8329F, 142.87F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 265.225F, 143.544F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 264.6079F, 144.2555F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 263.9724F, 144.9857F, 0, 0, 0, 0)
                ' The edge steepens as it descends. Near the start a step drops about 0.8 points
                ' per point moved left (0.43 over 0.54). Here the drop is about 1.2 (0.76 over
                ' 0.63, from 263.9724 to 263.3461 and 144.9857 to 145.7441).
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 263.3461F, 145.7441F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 262.7013F, 146.5305F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 262.0382F, 147.3543F, 0, 0, 0, 0)
                ' At y 148.1969 this outer edge sits at x 261.3842. The return path reaches nearly
                ' the same height (148.2438) at x 257.2855, so the long stroke is about 4.1 points
                ' thick here, wider than near its top.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 261.3842F, 148.1969F, 0, 0, 0, 0)
                ' This is a repeated pair at (261.3842, 148.1969), about 11.2 points below the top
                ' of the outline at y 137.0.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 261.3842F, 148.1969F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 260.7394F, 149.0489F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 260.1132F, 149.8915F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 259.4868F, 150.7434F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 258.9066F, 151.5672F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 258.3263F, 152.4005F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 257.7829F, 153.2243F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 257.2394F, 154.0294F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 256.7237F, 154.8346F, 0, 0, 0, 0)
                ' Steps keep a nearly constant length of about one point; this one is 0.49 across
                ' and 0.81 down, about 0.94 long. The nodes are therefore spread evenly along the
                ' edge.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 256.2355F, 155.6398F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 255.7566F, 156.4355F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 255.3053F, 157.2125F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 254.8724F, 157.9896F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 254.4487F, 158.7572F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 254.0526F, 159.5156F, 0, 0, 0, 0)
                ' By this point a step drops about two points per point moved left (0.76 over
                ' 0.37). That is more than twice the slope at the top of this edge.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 253.6842F, 160.2739F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 253.3158F, 161.0323F, 0, 0, 0, 0)
                ' This step is longer and flatter than its neighbours, 1.49 left and 1.02 down, as
                ' the edge bends toward the bottom. The node is then repeated.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 251.8237F, 162.0527F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 251.8237F, 162.0527F, 0, 0, 0, 0)
                ' From here the downward steps shrink: 0.61, 0.53, 0.44 and 0.21 points, then a
                ' last 0.16 to y 164.0. This rounds the bottom of the long stroke into the vertex.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 250.9671F, 162.6613F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 250.2579F, 163.1949F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 249.7053F, 163.6349F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 249.4842F, 163.8409F, 0, 0, 0, 0)
                ' This is the lowest point of the outline (largest y, 164.0) and the vertex of the
                ' check mark.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 249.2908F, 164.0F, 0, 0, 0, 0)
                ' After the repeated vertex, x never grows and y never rises, so the path climbs
                ' up-left along the outer edge of the short stroke.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 249.2908F, 164.0F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 249.2171F, 163.7379F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 249.1342F, 163.4476F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 248.8855F, 162.7268F, 0, 0, 0, 0)
                ' The short stroke spans 6.29 points across and 10.55 up from the vertex to its
                ' tip (249.2908 to 243.0, 164.0 to 153.4491). The long stroke spans about 21.7
                ' across and 26.0 down, which gives the check its uneven arms.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 248.5539F, 161.8561F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 248.1579F, 160.8357F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 247.5869F, 159.5062F, 0, 0, 0, 0)
                ' This is a repeated pair at (247.5869, 159.5062). After it the y steps shrink
                ' from about 0.69 to about 0.15 while the x steps stay near 0.3, so this edge
                ' leans toward horizontal as it nears the tip.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 247.5869F, 159.5062F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 247.2829F, 158.8135F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 246.9882F, 158.1675F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 246.6934F, 157.5683F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 246.4171F, 157.0066F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 246.1316F, 156.5104F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 245.8645F, 156.0423F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 245.5882F, 155.6398F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 245.3302F, 155.2559F, 0, 0, 0, 0)
                ' This is a repeated pair at (245.3302, 155.2559), about 1.8 points lower on the
                ' slide than the tip at y 153.4491.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 245.3302F, 155.2559F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 245.0724F, 154.9282F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 244.7961F, 154.6474F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 244.5105F, 154.3665F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 244.225F, 154.1231F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 243.9302F, 153.9172F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 243.6355F, 153.7206F, 0, 0, 0, 0)
                ' The last step into the tip is nearly flat, 0.32 left and 0.12 up, so the path
                ' meets the tip almost level before turning.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 243.3224F, 153.5707F, 0, 0, 0, 0)
                ' This is the leftmost point of the outline (smallest x, 243.0), the tip of the
                ' short stroke.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 243.0F, 153.4491F, 0, 0, 0, 0)
                ' After the repeated tip, x grows and y falls node by node, so the path runs
                ' up-right across the end of the short stroke.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 243.0F, 153.4491F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 243.2763F, 153.1588F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 243.5434F, 152.8967F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 243.8013F, 152.6532F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 244.0684F, 152.4098F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 244.3263F, 152.2132F, 0, 0, 0, 0)
                ' Across this end, the path rises about 2.3 points in total (153.4491 to 151.1085)
                ' while moving about 4.0 right (243.0 to 246.9974).
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 244.5842F, 152.026F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 244.8329F, 151.8481F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 245.0908F, 151.6796F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 245.3394F, 151.5579F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 245.5882F, 151.4362F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 245.8276F, 151.3332F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 246.0579F, 151.2583F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 246.3066F, 151.1927F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 246.5461F, 151.146F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 246.7671F, 151.1179F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 246.9974F, 151.1085F, 0, 0, 0, 0)
                ' This repeated pair has the smallest y of the short stroke, 151.1085, and the
                ' node after it shares that y. The path passes over the top of the stroke end
                ' here.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 246.9974F, 151.1085F, 0, 0, 0, 0)
                ' From here x grows and y never falls, so the path runs down-right along the inner
                ' edge of the short stroke toward its meeting with the long one.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 247.0894F, 151.1085F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 247.1908F, 151.1179F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 247.2829F, 151.146F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 247.3842F, 151.1647F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 247.5961F, 151.2583F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 247.7987F, 151.3706F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 248.0013F, 151.5205F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 248.2132F, 151.7077F, 0, 0, 0, 0)
                ' Steps lengthen on the way down this edge, from about 0.1 across near the top of
                ' the stroke end to about 0.21 across and 0.25 down here.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 248.425F, 151.923F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 248.6369F, 152.1758F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 248.8579F, 152.466F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 249.0698F, 152.775F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 249.2908F, 153.1307F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 249.521F, 153.5052F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 249.7513F, 153.9358F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 249.9724F, 154.3946F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 250.2118F, 154.872F, 0, 0, 0, 0)
                ' The next step, into the inner corner, is the longest on this edge: 0.64 across
                ' and 1.43 down, against 0.23 and 0.51 for this one.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 250.4421F, 155.3869F, 0, 0, 0, 0)
                ' This is the inner corner where the short stroke meets the long one. From here
                ' the path turns back up-right.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 251.0776F, 156.8194F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 251.0776F, 156.8194F, 0, 0, 0, 0)
                ' After the repeated corner node the path climbs up-right along the inner edge of
                ' the long stroke. The first step is 0.43 across and 0.73 up.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 251.5105F, 156.0891F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 251.9618F, 155.3776F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 252.4316F, 154.6474F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 252.9013F, 153.9265F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 253.3987F, 153.2056F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 253.9053F, 152.4941F, 0, 0, 0, 0)
                ' From the inner corner to the last node, this edge rises 19.45 points over 18.57
                ' across (156.8194 to 137.3745, 251.0776 to 269.6461). The outer edge falls about
                ' 26.0 over 21.7, so the inner edge is the less steep of the two.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 254.4395F, 151.7732F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 254.9645F, 151.0711F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 255.5263F, 150.3596F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 256.0974F, 149.648F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 256.6776F, 148.9553F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 257.2855F, 148.2438F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 257.9026F, 147.5509F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 258.5198F, 146.8488F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 259.1829F, 146.1561F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 259.8369F, 145.4632F, 0, 0, 0, 0)
                ' This is a repeated pair at (259.8369, 145.4632), a little past halfway up this
                ' edge in y between the corner at 156.8194 and the end at 137.3745.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 259.8369F, 145.4632F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 260.5092F, 144.7798F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 261.1724F, 144.1245F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 261.8355F, 143.4879F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 262.4987F, 142.87F, 0, 0, 0, 0)
                ' Steps here are about 0.66 across and 0.59 up. They are flatter than the steps
                ' just after the corner, so this edge bends toward horizontal as it nears the top.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 263.1618F, 142.2802F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 263.8158F, 141.6997F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 264.4698F, 141.1287F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 265.1237F, 140.5857F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 265.7869F, 140.0707F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 266.4316F, 139.5652F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 267.0763F, 139.0877F, 0, 0, 0, 0)
                ' Near the end each step still moves about 0.65 right, but the rise per step falls
                ' to about 0.42 to 0.45 points.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 267.7302F, 138.6384F, 0, 0, 0, 0)
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 268.375F, 138.1983F, 0, 0, 0, 0)
                ' The final node follows this same run and stops 0.64 points left of and 0.37
                ' below the starting point, not on it.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 269.0198F, 137.777F, 0, 0, 0, 0)
                ' The final node lies close to the starting point (270.2908, 137.0), so the
                ' outline ends near where it began.
                .AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 269.6461F, 137.3745F, 0, 0, 0, 0)

                ' The shape exists on the slide only after ConvertToShape. Until then the nodes
                ' belong to the builder alone, so nothing is drawn if an earlier call throws.
                Dim CheckShape As Microsoft.Office.Interop.PowerPoint.Shape = .ConvertToShape()
                ' This runs after conversion, so the centering works on the finished shape's real
                ' size, not on the drawing coordinates above.
                CenterShapeOnSlide(CheckShape)
            End With

        End If

    End Sub


End Class
