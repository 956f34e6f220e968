''' <summary>
''' Caches decoded WAD3 textures in memory and writes them back out as TGA files.
''' LoadTexturesFromWAD reads a WAD's directory and decodes only the textures named in
''' MAMainform.gTextureNames. Each one becomes an 8-bit BMP in memory, is turned into an Image and
''' is stored as a CTexture keyed by its lowercase name, and the WAD's path and file name are
''' recorded. ContainsTexture, GetTexture and SaveTGA look entries up by the same lowercase key.
''' RemoveWAD drops a WAD and the textures whose recorded WAD file name matches. SaveTGA relies on
''' the image re-saving as a BMP with the layout the loader builds.
''' </summary>
Public Class CTexture
	Public m_Image As Image

	Public iWidth As Integer 'image width and height
	Public iHeight As Integer
	Public sName As String
	Public sWadName As String 'name of file holding us

End Class


Public Class CMainWAD

	''' <summary>
	''' Keys are lowercased texture names, which makes lookups in this class case-insensitive;
	''' values are CTexture objects.
	''' </summary>
	Private m_TextureHash As New Hashtable
	Public m_WADNames As New ArrayList 'list of all successfully loaded WAD filenames
	''' <summary>
	''' Holds full paths; on load a path is added here together with its bare file name in
	''' m_WADNames, and RemoveWAD removes both.
	''' </summary>
	Public m_WADFullPathNames As New ArrayList

	Public Sub PurgeTextures()
		' Clears only the texture cache; the two WAD name lists keep their entries.
		m_TextureHash.Clear()
	End Sub

	Public Function ContainsTexture(ByVal sName As String) As Boolean
		' An empty name is reported as absent before any lookup.
		If sName = "" Then
			Return False
		End If
		If m_TextureHash.ContainsKey(sName.ToLower) Then
			Return True
		Else
			Return False
		End If
	End Function

	Public Sub AddTexture(ByVal texture As CTexture)
		' When the lowercase name is already present the new texture is ignored, so the first
		' texture stored under a name wins.
		If Not m_TextureHash.ContainsKey(texture.sName.ToLower) Then
			m_TextureHash.Add(texture.sName.ToLower, texture)
		End If
	End Sub

	Public Sub GetTexture(ByVal sTextureName As String, ByRef iWidth As Integer, ByRef iHeight As Integer, ByRef image As Image, ByRef sWadName As String)
		' On a miss nothing is assigned, so the ByRef arguments keep whatever the caller passed
		' in; checking ContainsTexture first tells a miss apart.
		If m_TextureHash.ContainsKey(sTextureName.ToLower) Then
			Dim texture As New CTexture
			texture = m_TextureHash.Item(sTextureName.ToLower)
			iWidth = texture.iWidth
			iHeight = texture.iHeight
			image = texture.m_Image
			sWadName = texture.sWadName
		End If
	End Sub

	Public Function SaveTGA(ByVal sName As String, ByVal sFileName As String) As Boolean
		'returns true if successful
		Dim BinaryOutStream As IO.BinaryWriter
		Dim FileOutStream As IO.FileStream

		If sName = "" Or sFileName = "" Then
			Return False
		End If


		If m_TextureHash.ContainsKey(sName.ToLower) Then
			Dim iWidth, iHeight As Integer
			Dim image As Image
			Dim texture As New CTexture
			texture = m_TextureHash.Item(sName.ToLower)
			image = texture.m_Image
			iWidth = texture.iWidth
			iHeight = texture.iHeight

			' Textures wider or taller than 512 pixels are refused before any file is created.
			If iWidth > 512 Or iHeight > 512 Then
				Return False
			End If
			Dim MemStream As New IO.MemoryStream
			' The offsets below assume this BMP has the layout LoadTexturesFromWAD builds: a
			' 54-byte header, 256 four-byte palette entries, then one byte per pixel.
			image.Save(MemStream, System.Drawing.Imaging.ImageFormat.Bmp)
			Dim MaterialBinaryReader As IO.BinaryReader

			Dim ctr As Integer
			Dim tempByte As Byte
			Try
				FileOutStream = New IO.FileStream(sFileName, IO.FileMode.Create, IO.FileAccess.Write)
				BinaryOutStream = New IO.BinaryWriter(FileOutStream)
				MaterialBinaryReader = New IO.BinaryReader(MemStream)

				' make new tga file and write the header

				BinaryOutStream.Write(CByte(0)) 'idlength
				BinaryOutStream.Write(CByte(1)) 'colourmaptype
				BinaryOutStream.Write(CByte(9)) 'imagetype (9=RLE colour-mapped)
				BinaryOutStream.Write(CShort(0)) 'index
				BinaryOutStream.Write(CShort(256)) 'length
				BinaryOutStream.Write(CByte(24))	'colourmapentrysize
				BinaryOutStream.Write(CShort(0)) 'texture origin (start column)
				BinaryOutStream.Write(CShort(0)) 'texture origin (start row)
				BinaryOutStream.Write(CShort(iWidth)) 'texture width
				BinaryOutStream.Write(CShort(iHeight)) 'texture height
				BinaryOutStream.Write(CByte(8))	 'bit depth(8 for 8-bit palettised)
				BinaryOutStream.Write(CByte(0)) 'image descriptor byte

				' Offset 54 is the 14-byte file header plus the 40-byte info header, where the BMP
				' palette begins.
				MemStream.Seek(54, IO.SeekOrigin.Begin)
				ctr = 0
				'copy the palette: the bmp holds 4 bytes per entry, the tga takes the first 3
				Do
					tempByte = MaterialBinaryReader.ReadByte
					Dim greenByte, redByte, reservedByte As Byte
					greenByte = MaterialBinaryReader.ReadByte
					redByte = MaterialBinaryReader.ReadByte
					reservedByte = MaterialBinaryReader.ReadByte
					BinaryOutStream.Write(tempByte)
					BinaryOutStream.Write(greenByte)
					BinaryOutStream.Write(redByte)
					' The loop runs for ctr 0 through 255, giving the 256 entries declared as the
					' colour map length in the header.
					ctr += 1
				Loop While ctr <= 255
				' write each pixel as a run of 1 (header byte 128 followed by the palette index)

				MemStream.Seek(1078, IO.SeekOrigin.Begin)
				' The seek above lands on 1078, which is 54 plus 256 four-byte palette entries,
				' the first pixel index.
				ctr = 0
				' One byte is read ahead so the loop writes width*height-1 packets and the last is
				' written after it; for a 2x2 texture the loop writes 3, the lines after it the
				' fourth, and exactly 4 bytes are read.
				tempByte = MaterialBinaryReader.ReadByte
				Do
					BinaryOutStream.Write(CByte(128))
					BinaryOutStream.Write(tempByte)
					tempByte = MaterialBinaryReader.ReadByte
					ctr += 1
				Loop While ctr < iWidth * iHeight - 1
				BinaryOutStream.Write(CByte(128))
				BinaryOutStream.Write(tempByte)

			Catch e As Exception
				Dim sMsg As String = "Failed trying to write tga file. error reported: "
				MsgBox(sMsg & e.Message, , "MAPFool")
				' A write failure is shown to the user and returned as False; the Finally block
				' still closes the streams.
				Return False
			Finally
				If BinaryOutStream IsNot Nothing Then
					BinaryOutStream.Close()
				End If
				If FileOutStream IsNot Nothing Then
					FileOutStream.Close()
				End If
				If MemStream IsNot Nothing Then
					MemStream.Close()
				End If
			End Try
			Return True

		End If
		Return False
	End Function


	Public Function RemoveWAD(ByVal sFileName As String)
		'return boolean success if found & removed
		If m_WADFullPathNames.Contains(sFileName) Then
			' The path must match a stored full path exactly as a string; the name list is then
			' trimmed by the bare file name.
			m_WADFullPathNames.Remove(sFileName)
			Dim WADFileInfo As New IO.FileInfo(sFileName)
			If m_WADNames.Contains(WADFileInfo.Name) Then
				m_WADNames.Remove(WADFileInfo.Name)
			End If
			Dim arHashNames As ArrayList
			arHashNames = New ArrayList
			Dim sTexName As String
			Dim arWADnames As ArrayList
			arWADnames = New ArrayList
			' Keys and WAD names are copied into two parallel lists first because removing entries
			' from a Hashtable while enumerating its Keys raises an exception.
			For Each sTexName In m_TextureHash.Keys
				arHashNames.Add(m_TextureHash.Item(sTexName).sName.tolower)
				arWADnames.Add(m_TextureHash.Item(sTexName).sWadName)
			Next
			Dim ctr As Integer = 0
			Dim sWADName As String
			For Each sWADName In arWADnames
				' The match is on the bare file name stored in sWadName, so textures recorded from
				' any WAD with the same file name are removed too.
				If sWADName = WADFileInfo.Name Then
					m_TextureHash.Remove(arHashNames.Item(ctr).tolower)
				End If
				ctr += 1
			Next

			Return True
		End If
		Return False 'didn't find it
	End Function

	''' <summary>
	''' Returns False only from the existence, magic and size checks below; every other path,
	''' including one that ends in a reported exception, records the file and returns True.
	''' </summary>
	Public Function LoadTexturesFromWAD(ByRef sFileName As String)
		'vars for dealing with the file
		Dim FileInStream As IO.BinaryReader
		Dim FileStream As IO.FileStream
		Dim FileOutStream As IO.BinaryWriter

		Dim iNumMIPMaps As Integer
		iNumMIPMaps = 0
		Dim ctr As Integer

		'WAD header variables
		Dim imagic() As Byte

		Dim width As Integer
		Dim height As Integer
		Dim paletteSize As Short

		If Not IO.File.Exists(sFileName) Then
			Return False
		End If

		Dim TextureColourMapStream As IO.MemoryStream
		Dim WADTextureImage As Image
		Dim FileDirectoryIndex As Integer
		Dim xr1 As Byte
		Dim xr2 As Byte
		Dim xr3 As Byte
		Try
			FileStream = New IO.FileStream(sFileName, IO.FileMode.Open, IO.FileAccess.Read)
			FileInStream = New IO.BinaryReader(FileStream)

			'read the WAD header
			If FileStream.Length < 12 Then
				MsgBox("This is not a valid format file - header undersize.", , "MAPFool")
				FileInStream.Close()
				FileStream.Close()
				Return False
			End If

			' The 12-byte header is a 4-byte magic followed by the item count and the directory
			' offset, both little-endian 32-bit integers.
			imagic = FileInStream.ReadBytes(4)
			Dim WADnumitems As Integer = FileInStream.ReadInt32()
			Dim WADdirectoryOffset As Integer = FileInStream.ReadInt32()


			If Not Base.BytesToString(imagic) = "WAD3" Then
				MsgBox("This is not a valid WAD3 format file, or is an older WAD format.", , "MAPFool")
				FileInStream.Close()
				FileStream.Close()
				Return False
			End If

			' Each directory entry is 32 bytes, so 10 entries at offset 1000 need a file of at
			' least 1320 bytes.
			If FileStream.Length < WADdirectoryOffset + WADnumitems * 32 Then
				MsgBox("This is not a valid format file - directory structure undersize.", , "MAPFool")
				FileInStream.Close()
				FileStream.Close()
				Return False
			End If

			'Order of operations:
			'get directory element header
			'get the texture header & ensure big enough
			'store bitmap data
			'get next directory element, repeat

			'loop thru the directory and process each element in turn
			For FileDirectoryIndex = 0 To WADnumitems - 1
				' Within an entry, the texture data offset sits at byte 0 and a 16-byte name at
				' byte 16.
				FileStream.Position = WADdirectoryOffset + (FileDirectoryIndex * 32)
				Dim FileDirectoryOffset As Integer = FileInStream.ReadInt32
				FileStream.Position = WADdirectoryOffset + 16 + (FileDirectoryIndex * 32)
				Dim FileDirectoryTextureName() As Byte = FileInStream.ReadBytes(16)
				Dim MIPMAPTEXTURENAME As String
				MIPMAPTEXTURENAME = Base.BytesToString(FileDirectoryTextureName)

				' Only names listed in MAMainform.gTextureNames and not already cached are
				' decoded, so when several WADs hold the same name the one loaded first keeps it.
				If MAMainform.gTextureNames.Contains(MIPMAPTEXTURENAME.ToLower) And Not m_TextureHash.ContainsKey(MIPMAPTEXTURENAME.ToLower) Then
					If FileStream.Length < FileDirectoryOffset + 40 Then
						MsgBox("This is not a valid format file - one or more texture headers undersize.", , "MAPFool")
						FileInStream.Close()
						FileStream.Close()
						Return False
					End If

					'get mip header
					FileStream.Position = FileDirectoryOffset + 16
					' Width and height follow the 16-byte name at the start of the 40-byte texture
					' header.
					width = FileInStream.ReadInt32
					height = FileInStream.ReadInt32

					'check data is big enough
					Dim MipMap0Offset As Integer = FileDirectoryOffset + 40
					' 85/64 is 1 + 1/4 + 1/16 + 1/64, the full image plus three successively
					' quarter-sized copies that the palette follows; a 64x64 texture at offset
					' 2000 puts the palette at 2040 + 5440 = 7480.
					Dim PaletteOffset As Integer = 85 * width * height / 64 + FileDirectoryOffset + 40
					If FileStream.Length < PaletteOffset + 2 Then
						MsgBox("This is not a valid format file - one or more texture MIPS undersize.", , "MAPFool")
						FileInStream.Close()
						FileStream.Close()
						Return False
					End If

					FileStream.Position = PaletteOffset
					' The 16-bit entry count precedes the palette, leaving the stream on the first
					' RGB entry for the loop below.
					paletteSize = FileInStream.ReadInt16
					If FileStream.Length < PaletteOffset + paletteSize Then
						MsgBox("This is not a valid format file - one or more texture palettes undersize.", , "MAPFool")
						FileInStream.Close()
						FileStream.Close()
						Return False
					End If

					TextureColourMapStream = New IO.MemoryStream
					' The texture is rebuilt as an uncompressed 8-bit BMP in memory so
					' Image.FromStream can decode it.
					FileOutStream = New IO.BinaryWriter(TextureColourMapStream)

					'write header data for BMP
					FileOutStream.Write(CByte(Asc("B"))) 'bfType
					FileOutStream.Write(CByte(Asc("M"))) 	'bfType
					FileOutStream.Write(CInt(0)) 'bfSize
					FileOutStream.Write(CShort(0)) 'bfReserved1;
					FileOutStream.Write(CShort(0)) 'bfReserved2;
					' 1078 is the 54 bytes of headers plus 256 four-byte palette entries, so the
					' pixel bytes line up when paletteSize is 256.
					FileOutStream.Write(CInt(1078)) 'bfOffBits
					FileOutStream.Write(CInt(40)) 'biSize
					FileOutStream.Write(CInt(width)) 'biWidth
					FileOutStream.Write(CInt(height)) 'biHeight
					FileOutStream.Write(CShort(1)) 'biPlanes
					FileOutStream.Write(CShort(8)) 'biBitCount
					' An untyped 0 is an Integer, so each of these writes a 4-byte field.
					FileOutStream.Write(0) 'biCompression
					FileOutStream.Write(0) 'biSizeImage
					FileOutStream.Write(0) 'biXPelsPerMeter;
					FileOutStream.Write(0) 'biYPelsPerMeter;
					FileOutStream.Write(0) 'biClrUsed
					FileOutStream.Write(0) 'biClrImportant


					'Setup palette: WAD entries are R G B, BMP entries are B G R plus a reserved byte
					For ctr = 0 To paletteSize - 1

						xr1 = FileInStream.ReadByte
						xr2 = FileInStream.ReadByte
						xr3 = FileInStream.ReadByte
						FileOutStream.Write(xr3)
						FileOutStream.Write(xr2)
						FileOutStream.Write(xr1)
						FileOutStream.Write(CByte(0))
					Next

					'setup image data for filestream to just start at the beginning of our binary data
					FileStream.Position = MipMap0Offset
					'write the image data out
					For ctr = 0 To width * height
						' Reading restarts at the first mip level, the full-size image, at one
						' palette index per pixel.
						xr1 = FileInStream.ReadByte
						FileOutStream.Write(xr1)
					Next

					WADTextureImage = Image.FromStream(TextureColourMapStream)

					' A positive biHeight makes the BMP bottom-up, so rows written top-first
					' decode upside down until flipped here.
					WADTextureImage.RotateFlip(RotateFlipType.RotateNoneFlipY)

					Dim images As New CTexture
					images.m_Image = WADTextureImage

					images.sName = MIPMAPTEXTURENAME.ToLower

					images.iHeight = height
					images.iWidth = width
					Dim info As New IO.FileInfo(sFileName)
					' Only the bare file name is kept, which is what RemoveWAD matches against.
					images.sWadName = info.Name

					If Not m_TextureHash.ContainsKey(MIPMAPTEXTURENAME.ToLower) Then
						m_TextureHash.Add(MIPMAPTEXTURENAME.ToLower, images)
					End If

					FileOutStream.Close()
					TextureColourMapStream.Close()

				End If
			Next

		Catch e As Exception
			Dim sMsg As String
			sMsg = "Failed trying to process WAD file. error reported: "
			' After this message execution continues past the Try, so textures cached before the
			' failure stay and the file is still recorded.
			MsgBox(sMsg & e.Message, , "MAPFool")
		Finally
			If FileInStream IsNot Nothing Then
				FileInStream.Close()
			End If
			If FileStream IsNot Nothing Then
				FileStream.Close()
			End If

		End Try

		' A path already listed is not added again, so reloading the same WAD leaves both lists
		' unchanged.
		If Not m_WADFullPathNames.Contains(sFileName) Then
			m_WADFullPathNames.Add(sFileName)
			Dim infor As New IO.FileInfo(sFileName)
			m_WADNames.Add(infor.Name)
		End If

		Return True

	End Function

End Class
