' Draws two fixed outlines on the slide in the active editing window: a diagonal cross and a
' hollow right-pointing arrow. Each method first checks AccessGranted and
' GetActiveEditingDocWindow and then logs a telemetry entry. It traces hard-coded point
' coordinates with a FreeformBuilder, converts the closed outline to a Shape and passes it to
' CenterShapeOnSlide. The cross method returns nothing; the arrow method returns the new shape, or
' Nothing when access is refused or there is no editing window.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Core
Imports System.Globalization '“pt-BR”
Imports System.Net.Http, System.Net.Http.Headers
Imports Newtonsoft
Imports Newtonsoft.Json.Converters, Newtonsoft.Json
Imports System.IO.Packaging
Imports Renci.SshNet 'https://www.nuget.org/packages/SSH.NET/
Imports System.Deployment.Application
Imports Stripe
Imports Stripe.Checkout
Imports System.Xml, System.Xml.XPath
Imports stdole


Partial Public NotInheritable Class ThisAddIn
	Inherits Microsoft.Office.Tools.AddInBase



	Public Sub CreateCrossSign()
		'https://stackoverflow.com/questions/61636594/building-complex-shape-in-powerpoint-using-freeform-builder

		Dim doc As DocumentWindow = Nothing

		' When access is refused, nothing is logged or drawn.
		If AccessGranted() Then
			doc = GetActiveEditingDocWindow()

			' With no editing window, the method silently does nothing.
			If IsNothing(doc) Then

			Else
				Log("CreateCrossSign", Journal.EntryType.Telemetry)

				' The start point is the upper-right outer corner. The outline runs through 12
				' vertices that are symmetric about (319, 150.5), so the cross spans 305 to 333
				' across and 137 to 164 down.
				Dim startX As Single = 333
				Dim startY As Single = 140.2416

				' View.Slide is cast to Slide because the builder is reached through Shapes.
				Dim ff = CType(doc.View.Slide, Slide).Shapes.BuildFreeform(MsoEditingType.msoEditingAuto, startX, startY)

				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 329.6384, 137)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 319, 147.2585)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 308.3616, 137)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 305, 140.2416)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 315.6384, 150.5)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 305, 160.7585)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 308.3616, 164)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 319, 153.7416)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 329.6384, 164)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 333, 160.7585)
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 322.3616, 150.5)
				' The final node returns to the start point, which closes the outline.
				ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 333, 140.2416)

				Dim newShape As Shape = ff.ConvertToShape()


				CenterShapeOnSlide(newShape)
			End If

		End If
	End Sub



	Public Function CreateEmptyArrow() As Shape

		' Refused access returns Nothing before any logging.
		If Not AccessGranted() Then Return Nothing
		Dim doc As DocumentWindow = GetActiveEditingDocWindow()
		If IsNothing(doc) Then
			Return Nothing
		Else

			Log("CreateEmptyArrow", Journal.EntryType.Telemetry)

			Const startX As Single = 496.9431 'using estimated slide width, not exact from powerpoint
			Const startY As Single = 229.8874

			'see microsoft\CustomUI\ribbon_controls.vb 
			'can even set every node if needed https://officeopenxml.com/drwSp-custGeom.php


			Dim ff As FreeformBuilder = CType(doc.View.Slide, Slide).Shapes.BuildFreeform(MsoEditingType.msoEditingAuto, startX, startY)
			' The shaft runs from x 496.94 to 510.46 and is about 19 points tall (229.89 to
			' 249.02). The head widens to y 220.70 to 258.20, and its tip at y 239.4537 lies
			' exactly midway between the shaft edges.
			ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 510.4578, 229.8874)
			ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 510.4578, 220.7037)
			ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 527.6931, 239.4537)
			ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 510.4578, 258.2037)
			ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 510.4578, 249.02)
			ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 496.9431, 249.02)
			' The last node repeats the start point, which closes the outline.
			ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, startX, startY)
			Dim s As Shape = ff.ConvertToShape()
			CenterShapeOnSlide(s)

			' Assigning to the function name sets the return value, and this happens only on the
			' success path.
			CreateEmptyArrow = s

		End If
	End Function


End Class
