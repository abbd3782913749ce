' Turns a runner's free-text colour description into a fill brush and an outline pen, and loads
' each runner's jersey image in the background. m_Carica_Pettorine walks runners 1 to
' numero_runners, finds each one's catalogue entry, downloads and cleans its image into pettorine,
' and sets the runner's SCN_Sfondo and SCN_Bordo through getBrushFromColourDesc or fallback
' colours. These arrays are filled after the loader returns, so readers may see Nothing until the
' task reaches that runner. The EsecutoreStrategia_ handlers re-raise strategy executor events as
' this class's own EV_AUTOM_ events, with Me prepended as the source.
Imports System.Reflection
Imports System.Net.Http

#Disable Warning BC42105 ' Function non tutti i percorsi di codice restituiscono un valore
#Disable Warning BC42105 ' Function non tutti i percorsi di codice restituiscono un valore
#Disable Warning BC42105 ' Function non tutti i percorsi di codice restituiscono un valore
Partial Public Class clsBTMercato

	''' <summary>
	''' Chooses the outline pen from a secondary colour in the description and the fill from the
	''' description's start, so one jersey text gives two colours. pencontorno is always replaced on
	''' success; the fill is either a shared Brushes entry or a new SolidBrush.
	''' </summary>
	Private Function getBrushFromColourDesc(ByVal desc As String, ByRef pencontorno As Pen) As Brush
		Try
			Dim desccolore As String
			If desc.Contains(",") Then
				' Takes the text after the first ",", without leading spaces. For example, "Royal Blue, white sleeves"
				' gives "white sleeves", so the outline is WhiteSmoke while the fill is RoyalBlue.
				desccolore = desc.Substring(desc.IndexOf(",") + 1).TrimStart.ToLower
			Else
				' Without a comma, the secondary colour is the text after the first space. If
				' there is no space, IndexOf gives -1, so the whole string is used. For example,
				' "Red with white hoops" gives "with white hoops", then "white hoops", so the
				' outline is WhiteSmoke. Replace removes every occurrence of the prefix word, not
				' only the leading one.
				desccolore = desc.Substring(desc.IndexOf(" ") + 1).ToLower
				If desccolore.StartsWith("with ") Then
					desccolore = desccolore.Replace("with ", "")
				Else
					If desccolore.StartsWith("large ") Then
						desccolore = desccolore.Replace("large ", "")
					Else
						If desccolore.StartsWith("& ") Then
							desccolore = desccolore.Replace("& ", "")
						End If
					End If
				End If
			End If
			' The first matching prefix wins. Unknown secondary colours get a LightGray outline.
			' "dark blue" and "light blue" do not start with "blue", so their place after it still
			' matches them.
			If desccolore.StartsWith("green") Then : pencontorno = New Pen(Color.Green)
			ElseIf desccolore.StartsWith("red") Then : pencontorno = New Pen(Color.Red)
			ElseIf desccolore.StartsWith("cerise") Then : pencontorno = New Pen(Color.FromArgb(164, 18, 71))
			ElseIf desccolore.StartsWith("white") Then : pencontorno = New Pen(Color.WhiteSmoke)
			ElseIf desccolore.StartsWith("blue") Then : pencontorno = New Pen(Color.Blue)
			ElseIf desccolore.StartsWith("dark blue") Then : pencontorno = New Pen(Color.DarkBlue)
			ElseIf desccolore.StartsWith("purple") Then : pencontorno = New Pen(Color.Purple)
			ElseIf desccolore.StartsWith("silver") Then : pencontorno = New Pen(Color.Silver)
			ElseIf desccolore.StartsWith("light blue") Then : pencontorno = New Pen(Color.LightBlue)
			ElseIf desccolore.StartsWith("lavender") Then : pencontorno = New Pen(Color.Lavender)
			ElseIf desccolore.StartsWith("grey") Then : pencontorno = New Pen(Color.DarkGray)
			ElseIf desccolore.StartsWith("gold") Then : pencontorno = New Pen(Color.Gold)
			ElseIf desccolore.StartsWith("yellow") Then : pencontorno = New Pen(Color.Yellow)
			ElseIf desccolore.StartsWith("black") Then : pencontorno = New Pen(Color.Black)
			ElseIf desccolore.StartsWith("pink") Then : pencontorno = New Pen(Color.Pink)
			ElseIf desccolore.StartsWith("lime") Then : pencontorno = New Pen(Color.Lime)
			ElseIf desccolore.StartsWith("aqua") Then : pencontorno = New Pen(Color.Aqua)
			ElseIf desccolore.StartsWith("dark green") Then : pencontorno = New Pen(Color.DarkGreen)
			ElseIf desccolore.StartsWith("maroon") Then : pencontorno = New Pen(Color.Maroon)
			ElseIf desccolore.StartsWith("chocolate") Then : pencontorno = New Pen(Color.Chocolate)
			ElseIf desccolore.StartsWith("fuchsia") Then : pencontorno = New Pen(Color.Fuchsia)
			Else : pencontorno = New Pen(Color.LightGray)
			End If
			' Applies to every outline chosen above, including the LightGray fallback.
			pencontorno.Width = 2
			' Fill tests the lowercased full description by prefix, in order, so a longer name
			' must come before any shorter name that is its prefix. "red and gold" is tested
			' before "red", and "aqua" and "yellow" exclude "aquamarine" and "yellow and green".
			If desc.ToLower.StartsWith("light blue") Then
				Return Brushes.LightBlue
			ElseIf desc.ToLower.StartsWith("blue") Then
				Return Brushes.Blue
			ElseIf desc.ToLower.StartsWith("dark blue") Then
				Return Brushes.DarkBlue
			ElseIf desc.ToLower.StartsWith("royal blue") Then
				Return Brushes.RoyalBlue
			ElseIf desc.ToLower.StartsWith("navy") Then
				Return Brushes.Navy
			ElseIf desc.ToLower.StartsWith("aqua") AndAlso Not desc.ToLower.StartsWith("aquamarine") Then
				Return Brushes.Aqua
			ElseIf desc.ToLower.StartsWith("sky blue") Then
				Return Brushes.SkyBlue
			ElseIf desc.ToLower.StartsWith("red and gold") Then
				' Overrides the secondary-colour outline: "Red and gold" always gets a Gold border
				' on a red fill.
				pencontorno.Color = Color.Gold
				Return Brushes.Red
			ElseIf desc.ToLower.StartsWith("purple") Then
				Return Brushes.Purple
			ElseIf desc.ToLower.StartsWith("red") Then
				Return Brushes.Red
			ElseIf desc.ToLower.StartsWith("deep cardinal red") Then
				Return Brushes.DarkRed
			ElseIf desc.ToLower.StartsWith("cardinal red") Then
				Return Brushes.DarkRed
			ElseIf desc.ToLower.StartsWith("cerise") Then
				' Colours with no named brush build a new SolidBrush on each call, while the named
				' cases return the shared system Brushes instances.
				Return New SolidBrush(Color.FromArgb(164, 18, 71))
			ElseIf desc.ToLower.StartsWith("bright red") Then
				Return Brushes.Red
			ElseIf desc.ToLower.StartsWith("black") Then
				Return Brushes.Black
			ElseIf desc.ToLower.StartsWith("orange") Then
				Return Brushes.Orange
			ElseIf desc.ToLower.StartsWith("fluorescent orange") Then
				Return Brushes.Orange
			ElseIf desc.ToLower.StartsWith("teal") Then
				Return Brushes.Teal
			ElseIf desc.ToLower.StartsWith("tan") Then
				Return Brushes.Tan
			ElseIf desc.ToLower.StartsWith("yellow") AndAlso Not desc.ToLower.StartsWith("yellow and green") Then
				Return Brushes.Yellow
			ElseIf desc.ToLower.StartsWith("grey") Then
				Return New SolidBrush(Color.FromArgb(167, 168, 169))
			ElseIf desc.ToLower.StartsWith("green") Then
				Return Brushes.Green
			ElseIf desc.ToLower.StartsWith("dark green") Then
				Return Brushes.DarkGreen
			ElseIf desc.ToLower.StartsWith("fluoreshent green") Then
				Return Brushes.LightGreen
			ElseIf desc.ToLower.StartsWith("neon green") Then
				Return Brushes.LightGreen
			ElseIf desc.ToLower.StartsWith("pale green") Then
				Return Brushes.PaleGreen
			ElseIf desc.ToLower.StartsWith("bottle green") Then
				Return New SolidBrush(Color.FromArgb(67, 125, 109))
			ElseIf desc.ToLower.StartsWith("pink") Then
				Return Brushes.Pink
			ElseIf desc.ToLower.StartsWith("hot pink") Then
				Return Brushes.HotPink
			ElseIf desc.ToLower.StartsWith("turquoise") Then
				Return Brushes.Turquoise
			ElseIf desc.ToLower.StartsWith("yellow and green") Then
				Return Brushes.YellowGreen
			ElseIf desc.ToLower.StartsWith("yellow") Then
				Return Brushes.Yellow
			ElseIf desc.ToLower.StartsWith("fluorescent yellow") Then
				Return New SolidBrush(Color.FromArgb(204, 255, 0))
			ElseIf desc.ToLower.StartsWith("silver") Then
				Return Brushes.Silver
			ElseIf desc.ToLower.StartsWith("burnt orange") Then
				Return Brushes.DarkOrange
			ElseIf desc.ToLower.StartsWith("gold") Then
				Return Brushes.Gold
			ElseIf desc.ToLower.StartsWith("old gold") Then
				Return Brushes.Gold
			ElseIf desc.ToLower.StartsWith("beige") Then
				Return Brushes.Beige
			ElseIf desc.ToLower.StartsWith("maroon") Then
				Return Brushes.Maroon
			ElseIf desc.ToLower.StartsWith("lime") Then
				Return Brushes.Lime
			ElseIf desc.ToLower.StartsWith("burgundy") Then
				Return Brushes.Coral
			ElseIf desc.ToLower.StartsWith("brown") Then
				Return Brushes.Brown
			ElseIf desc.ToLower.StartsWith("cream") Then
				Return New SolidBrush(Color.FromArgb(253, 251, 212))
			ElseIf desc.ToLower.StartsWith("emerald green") Then
				Return New SolidBrush(Color.FromArgb(0, 103, 79))
			ElseIf desc.ToLower.StartsWith("aquamarine") Then
				Return Brushes.Aquamarine
			ElseIf desc.ToLower.StartsWith("fuchsia") Then
				Return Brushes.Fuchsia
			ElseIf desc.ToLower.StartsWith("lilac") Then
				Return New SolidBrush(Color.FromArgb(200, 162, 200))
			ElseIf desc.ToLower.StartsWith("pale blue") Then
				Return New SolidBrush(Color.FromArgb(175, 238, 238))
			Else
				' Any unmatched description falls back to a white fill, with the outline still
				' chosen above.
				Return Brushes.White
			End If
		Catch ex As Exception
			' If desc is Nothing, the first Contains call throws before pencontorno is assigned,
			' so the caller's pen is left as it was and the fill is white.
			Return Brushes.White
		End Try
	End Function

	Private Sub m_Carica_Pettorine()
		Try
			' Sizes pettorine so runner numbers 1 to numero_runners index it directly; slot 0 is
			' unused.
			ReDim pettorine(numero_runners)
			' The method returns as soon as the task is queued, and the image and brush
			' assignments below happen later on a worker thread.
			Task.Run(Sub()     'lo metto in thread perché ci vuole del tempo per recuperare le immagini
				' One client serves every runner download. Each request is bounded to 12 seconds,
				' and the client is disposed once the loop ends.
				Dim WC As New HttpClient()
				WC.Timeout = TimeSpan.FromSeconds(12)
				With Me
					For i_R As Integer = 1 To .numero_runners
						' Runner positions in BTRunner differ from catalogue positions, so
						' idB0SuMarketCat translates one into the other.
						Dim indice As Integer = .BTRunner(i_R).idB0SuMarketCat
						If .btMarketcatalogue.runners(indice).metadata Is Nothing = False Then
							Dim imgLink As String = ""
							With .btMarketcatalogue.runners(indice).metadata
								' COLOURS_FILENAME takes precedence, and COLOURS_FILENAME_URL is
								' used only when it is empty.
								If .COLOURS_FILENAME <> "" Then
									imgLink = .COLOURS_FILENAME
								Else
									If .COLOURS_FILENAME_URL <> "" Then
										imgLink = .COLOURS_FILENAME_URL
									End If
								End If
								' Empty links and GIF images are skipped, leaving that runner's
								' image as Nothing.
								If imgLink <> "" AndAlso imgLink.ToLower.Contains(".gif") = False Then
									' The request address is a prefix returned by AESD for
									' API_KEY, followed by COLOURS_FILENAME.
									Dim imgLink_CL As String = AESD("NvBLdmyN23o3qyTiIlnhTq==ZCFABmB0/wMGkUFO2xEVXOhLlvtaOBLpTxw0tAQaDMpAz4nUQzX7j/vdZV2qQhdchlTnfcWZV1Nubj5bDLPn8S==", API_KEY) + .COLOURS_FILENAME
									pettorine(i_R) = getImagePettorina(imgLink_CL, WC)
									If Not pettorine(i_R) Is Nothing Then
										' Copies the image and makes near-white pixels
										' transparent: a pixel goes only when all three channels
										' are at least 220. For example, (230,225,240) is cleared,
										' while (230,219,240) is kept.
										Dim bm As New Bitmap(pettorine(i_R))
										With bm
											For x As Integer = 0 To .Width - 1
												For y As Integer = 0 To .Height - 1
													Dim c As Color = .GetPixel(x, y)
													If c.R >= 220 And c.G >= 220 And c.B >= 220 Then
														.SetPixel(x, y, Color.Transparent)
													End If
												Next
											Next
										End With
										' The downloaded image is released once copied, and the
										' processed bitmap takes its slot.
										pettorine(i_R).Dispose()
										pettorine(i_R) = bm
									End If
								Else
									pettorine(i_R) = Nothing
								End If
								' SCN_Bordo is passed ByRef, so getBrushFromColourDesc writes the
								' outline pen directly into the runner.
								If .COLOURS_DESCRIPTION <> "" Then
									BTRunner(i_R).SCN_Sfondo = getBrushFromColourDesc(.COLOURS_DESCRIPTION, BTRunner(i_R).SCN_Bordo)
								Else
									' Without a description, the first 45 runners take a
									' configured colour indexed by runner number. Later runners
									' get WhiteSmoke, and all of them get a LightGray border.
									If i_R <= 45 Then
										BTRunner(i_R).SCN_Sfondo = New SolidBrush(BTOptions.Colori.ColoriSel(i_R))
										BTRunner(i_R).SCN_Bordo = Pens.LightGray
									Else
										BTRunner(i_R).SCN_Sfondo = Brushes.WhiteSmoke
										BTRunner(i_R).SCN_Bordo = Pens.LightGray
									End If
								End If
							End With
						End If
					Next
				End With
				WC.Dispose()
			End Sub)
		Catch ex As Exception
			Dim mb As MethodBase = MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
		End Try
	End Sub

	''' <summary>
	''' Each handler re-raises the executor event unchanged except for adding this market object as
	''' the first argument.
	''' </summary>
	Private Sub EsecutoreStrategia_LogAdded(ByRef sender As Object, ByVal nomeregola As String, ByVal testo As String)
		RaiseEvent EV_AUTOM_Log(Me, sender, nomeregola, testo)
	End Sub

	Private Sub EsecutoreStrategia_VariataStrategia(ByRef sender As Object, tipovariazione As modStrategie.eventiVariazioneStrategia)
		' Unlike the other handlers, this one passes the executor's 1-to-5 index instead of the
		' sender. A sender that is not a clsEsecutoreStrat throws InvalidCastException here.
		RaiseEvent EV_AUTOM_VariataStrategia(Me, DirectCast(sender, clsEsecutoreStrat).indiceEsecutore1to5, tipovariazione)
	End Sub

	Private Sub EsecutoreStrategia_VariatoSV_STRAT(ByRef sender As Object, soloaggiornato As Boolean)
		RaiseEvent EV_AUTOM_VariatoSV_STRAT(Me, sender, soloaggiornato)
	End Sub

	Private Sub EsecutoreStrategia_VariatoIDSEL_STRAT(ByRef sender As Object)
		RaiseEvent EV_AUTOM_VariatoIDSEL_STRAT(Me, sender)
	End Sub

	Private Sub EsecutoreStrategia_EseguitaAzione(ByRef sender As Object, idazione As Long, nomeazione As String, esito As Boolean, sintesi As String, perCondTrue As Boolean)
		RaiseEvent EV_AUTOM_EseguitaAzione(Me, sender, idazione, nomeazione, esito, sintesi, perCondTrue)
	End Sub

	Private Sub EsecutoreStrategia_ElaborataRegola(ByRef sender As Object, ByRef regola As modStrategie.clRegola, colore As Color, testo As String)
		RaiseEvent EV_AUTOM_ElaborataRegola(Me, sender, regola, colore, testo)
	End Sub

	Private Sub EsecutoreStrategia_ElaborataCondizione(ByRef sender As Object, idcondizione As Long, nomecondizione As String, verificata As Boolean, sintesi As String)
		RaiseEvent EV_AUTOM_ElaborataCondizione(Me, sender, idcondizione, nomecondizione, verificata, sintesi)
	End Sub

	Private Sub EsecutoreStrategia_CambiatoRunnersSpecificiStrategia(ByRef sender As Object, indice1a5sel As Integer, nuovoiBTR As Integer)
		RaiseEvent EV_AUTOM_CambiatoRunnersSpecificiStrategia(Me, sender, indice1a5sel, nuovoiBTR)
	End Sub

End Class
#Enable Warning BC42105 ' Function non tutti i percorsi di codice restituiscono un valore
#Enable Warning BC42105 ' Function non tutti i percorsi di codice restituiscono un valore
#Enable Warning BC42105 ' Function non tutti i percorsi di codice restituiscono un valore
