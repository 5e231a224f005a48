' Turns XML elements into field values on two interop records, one spec-limit record and one
' network-info record. Each record is created on first use and held in a class field, so
' successive calls, one per element, fill the same record. The element name is upper-cased and
' matched against a fixed set, and each recognised value is stored together with its UpdateField
' marker. For spec limits, the per-limit elements also build up class-level EFlag and AFlag
' mask/bit pairs across calls, so the order in which elements arrive shapes the final bits.
' Unrecognised names are logged as failures and skipped.
Imports BelviMex.Diagnostics


Partial Public Class UDIToolkit
	Implements IDisposable

#Region "Member Variables"

#End Region 'Member Variables

#Region "Private Methods"

	''' <summary>
	''' Handles one element for the spec-limit record and is meant to be called once per child
	''' element. FieldName selects the field, and Node supplies the text and an optional Alarm
	''' attribute.
	''' </summary>
	Private Sub ParseSpecLim(ByVal FieldName As String, ByVal Node As Xml.XmlNode)

		Dim blnAFlagSet As Boolean
		Dim blnAFlagValue As Boolean

		' The record is created lazily and reused by later calls. Scal starts at 4 here, and a
		' later SCAL element overwrites it.
		If moiiaSpecLim Is Nothing Then
			moiiaSpecLim = New Interop.quameTo.SpecLim
			moiiaSpecLim.Scal = 4
		End If

		' blnAFlagSet records only that an Alarm attribute exists. blnAFlagValue is True only when
		' the value equals "True", so any other value still counts as set but with a False value.
		If Node.Attributes("Alarm") IsNot Nothing Then
			blnAFlagSet = True
			blnAFlagValue = (Node.Attributes("Alarm").Value = "True")
		End If

		' Upper-casing lets names such as "usl" or "Usl" match the upper-case cases below.
		Select Case FieldName.ToUpper
			Case "SPEC"
				' Key fields SPEC through LTYP are written only while they still equal Nothing,
				' their default. Once a non-default value is stored, a repeated element of the
				' same name leaves it unchanged.
				If moiiaSpecLim.Spec = Nothing Then
					moiiaSpecLim.Spec = GetNumericLong(Node)
					moiiaSpecLim.SpecFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "PART"
				If moiiaSpecLim.Part = Nothing Then
					moiiaSpecLim.Part = GetNumericLong(Node)
					moiiaSpecLim.PartFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "TEST"
				If moiiaSpecLim.Test = Nothing Then
					moiiaSpecLim.Test = GetNumericLong(Node)
					moiiaSpecLim.TestFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "REV"
				If moiiaSpecLim.Rev = Nothing Then
					moiiaSpecLim.Rev = GetNumericLong(Node)
					moiiaSpecLim.RevFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "PRCS"
				If moiiaSpecLim.Prcs = Nothing Then
					moiiaSpecLim.Prcs = GetNumericLong(Node)
					moiiaSpecLim.PrcsFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "JOB"
				If moiiaSpecLim.Job = Nothing Then
					moiiaSpecLim.Job = GetNumericLong(Node)
					moiiaSpecLim.JobFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "LOT"
				If moiiaSpecLim.Lot = Nothing Then
					moiiaSpecLim.Lot = GetNumericLong(Node)
					moiiaSpecLim.LotFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "LTYP"
				If moiiaSpecLim.Ltyp = Nothing Then
					moiiaSpecLim.Ltyp = GetNumericLong(Node)
					moiiaSpecLim.LtypFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "TEXT"
				' TEXT, FIT and SCAL overwrite on every call, so the last such element wins.
				moiiaSpecLim.Text = Node.InnerText
				moiiaSpecLim.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "FIT"
				moiiaSpecLim.Fit = GetNumericLong(Node)
				moiiaSpecLim.FitFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "SCAL"
				moiiaSpecLim.Scal = GetNumericLong(Node)
				moiiaSpecLim.ScalFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "USL"
				' Each limit element follows one pattern: store the value and its marker, mark the
				' limit's EFlag bit in the mask, then set the bit if the text is non-empty or
				' clear it if empty. USL owns bit 2. Example: from mask 0 and bits 0, a USL
				' element with text gives mask 2 and bits 2; a following empty LSL gives mask 34
				' with bits still 2.
				moiiaSpecLim.Usl = GetNumericDouble(Node)
				moiiaSpecLim.UslFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Usl = GetNumericDouble(Node)
					' mintEFlagMask collects which limits have been seen, and mintEFlagBits
					' collects which of those carried a value. Both are class fields that keep
					' accumulating over calls, and nothing in this method resets them.
					mintEFlagMask = mintEFlagMask Or 2
					mintEFlagBits = mintEFlagBits Or 2
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					' When an Alarm attribute is present, the same bit value is passed to SetBit
					' with the attribute's value and OR-ed into the AFlag mask. Without the
					' attribute, the AFlag pair is left alone.
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 2, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 2
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					' With empty text the mask bit is still set, so the mask records that this
					' limit was given while its bit is cleared.
					mintEFlagMask = mintEFlagMask Or 2
					mintEFlagBits = mintEFlagBits And Not 2
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 2, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 2
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' TAR owns bit 8 but has no AFlag handling. An Alarm attribute on it is only logged as
			' a warning, and the AFlag bits and mask stay as they were.
			Case "TAR"
				moiiaSpecLim.Tar = GetNumericDouble(Node)
				moiiaSpecLim.TarFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Tar = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 8
					mintEFlagBits = mintEFlagBits Or 8
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Alarm set on unsupported spec-limit field 'Tar'", False)
				Else
					mintEFlagMask = mintEFlagMask Or 8
					mintEFlagBits = mintEFlagBits And Not 8
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Alarm set on unsupported spec-limit field 'Tar'", False)
				End If

			' LSL follows the USL pattern with bit 32.
			Case "LSL"
				moiiaSpecLim.Lsl = GetNumericDouble(Node)
				moiiaSpecLim.LslFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Lsl = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 32
					mintEFlagBits = mintEFlagBits Or 32
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 32, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 32
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 32
					mintEFlagBits = mintEFlagBits And Not 32
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 32, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 32
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' UGB follows the same pattern with bit 4.
			Case "UGB"
				moiiaSpecLim.Ugb = GetNumericDouble(Node)
				moiiaSpecLim.UgbFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Ugb = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 4
					mintEFlagBits = mintEFlagBits Or 4
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 4, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 4
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 4
					mintEFlagBits = mintEFlagBits And Not 4
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 4, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 4
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' LGB follows the same pattern with bit 16.
			Case "LGB"
				moiiaSpecLim.Lgb = GetNumericDouble(Node)
				moiiaSpecLim.LgbFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Lgb = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 16
					mintEFlagBits = mintEFlagBits Or 16
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 16, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 16
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 16
					mintEFlagBits = mintEFlagBits And Not 16
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 16, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 16
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' URL owns bit 1 and LRL bit 64. Across all limits the bits used are 1, 2, 4, 8, 16,
			' 32, 64, 256, 512, 4096, 8192, 65536 and 131072, one per limit. That leaves 128,
			' 1024, 2048, 16384 and 32768 untouched by per-limit elements.
			Case "URL"
				moiiaSpecLim.Url = GetNumericDouble(Node)
				moiiaSpecLim.UrlFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Url = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 1
					mintEFlagBits = mintEFlagBits Or 1
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 1, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 1
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 1
					mintEFlagBits = mintEFlagBits And Not 1
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 1, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 1
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			Case "LRL"
				moiiaSpecLim.Lrl = GetNumericDouble(Node)
				moiiaSpecLim.LrlFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Lrl = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 64
					mintEFlagBits = mintEFlagBits Or 64
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 64, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 64
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 64
					mintEFlagBits = mintEFlagBits And Not 64
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 64, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 64
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' UWP follows the same pattern with bit 256.
			Case "UWP"
				moiiaSpecLim.Uwp = GetNumericDouble(Node)
				moiiaSpecLim.UwpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Uwp = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 256
					mintEFlagBits = mintEFlagBits Or 256
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 256, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 256
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 256
					mintEFlagBits = mintEFlagBits And Not 256
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 256, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 256
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' LWP follows the same pattern with bit 512.
			Case "LWP"
				moiiaSpecLim.Lwp = GetNumericDouble(Node)
				moiiaSpecLim.LwpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Lwp = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 512
					mintEFlagBits = mintEFlagBits Or 512
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 512, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 512
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 512
					mintEFlagBits = mintEFlagBits And Not 512
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 512, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 512
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' USG follows the same pattern with bit 4096.
			Case "USG"
				moiiaSpecLim.Usg = GetNumericDouble(Node)
				moiiaSpecLim.UsgFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Usg = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 4096
					mintEFlagBits = mintEFlagBits Or 4096
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 4096, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 4096
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 4096
					mintEFlagBits = mintEFlagBits And Not 4096
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 4096, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 4096
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' LSG follows the same pattern with bit 8192.
			Case "LSG"
				moiiaSpecLim.Lsg = GetNumericDouble(Node)
				moiiaSpecLim.LsgFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Lsg = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 8192
					mintEFlagBits = mintEFlagBits Or 8192
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 8192, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 8192
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 8192
					mintEFlagBits = mintEFlagBits And Not 8192
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 8192, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 8192
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' UDS follows the same pattern with bit 65536.
			Case "UDS"
				moiiaSpecLim.Uds = GetNumericDouble(Node)
				moiiaSpecLim.UdsFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Uds = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 65536
					mintEFlagBits = mintEFlagBits Or 65536
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 65536, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 65536
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				Else
					mintEFlagMask = mintEFlagMask Or 65536
					mintEFlagBits = mintEFlagBits And Not 65536
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then
						mintAFlagBits = SetBit(mintAFlagBits, 65536, blnAFlagValue)
						mintAFlagMask = mintAFlagMask Or 65536
						moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					End If
				End If

			' LDS, bit 131072, is the second limit whose Alarm attribute is only logged as a
			' warning rather than written to the AFlag pair.
			Case "LDS"
				moiiaSpecLim.Lds = GetNumericDouble(Node)
				moiiaSpecLim.LdsFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				If Node.InnerText.Length > Nothing Then
					moiiaSpecLim.Lds = GetNumericDouble(Node)
					mintEFlagMask = mintEFlagMask Or 131072
					mintEFlagBits = mintEFlagBits Or 131072
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Alarm set on unsupported spec-limit field 'Lds'", False)
				Else
					mintEFlagMask = mintEFlagMask Or 131072
					mintEFlagBits = mintEFlagBits And Not 131072
					moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
					If blnAFlagSet Then moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Alarm set on unsupported spec-limit field 'Lds'", False)
				End If

			Case "CP"
				' CP through FCTR are plain doubles that overwrite on each call and leave the
				' EFlag and AFlag bits unchanged.
				moiiaSpecLim.Cp = GetNumericDouble(Node)
				moiiaSpecLim.CpFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "CPK"
				moiiaSpecLim.Cpk = GetNumericDouble(Node)
				moiiaSpecLim.CpkFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "PP"
				moiiaSpecLim.Pp = GetNumericDouble(Node)
				moiiaSpecLim.PpFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "PPK"
				moiiaSpecLim.Ppk = GetNumericDouble(Node)
				moiiaSpecLim.PpkFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "RRMAR"
				moiiaSpecLim.Rrmar = GetNumericDouble(Node)
				moiiaSpecLim.RrmarFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "RRMAX"
				moiiaSpecLim.Rrmax = GetNumericDouble(Node)
				moiiaSpecLim.RrmaxFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "FCTR"
				moiiaSpecLim.Fctr = GetNumericDouble(Node)
				moiiaSpecLim.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			' An EFLAG element replaces the whole value: the mask becomes -1, marking every bit,
			' and the bits take the parsed number. Limit elements after it still set or clear
			' their own bit on top of that, while limit elements before it are overwritten. For
			' example, EFLAG 5 followed by an empty URL leaves bits 4 and mask -1.
			Case "EFLAG"
				moiiaSpecLim.Eflag = GetNumericLong(Node)
				moiiaSpecLim.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				mintEFlagMask = -1
				mintEFlagBits = moiiaSpecLim.Eflag

			' AFLAG works the same way for the alarm pair. A later limit element with an Alarm
			' attribute can still change single bits through SetBit.
			Case "AFLAG"
				moiiaSpecLim.Aflag = GetNumericLong(Node)
				moiiaSpecLim.AflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				mintAFlagMask = -1
				mintAFlagBits = moiiaSpecLim.Aflag

			' USER and DSBL are parsed as whole numbers and overwrite on each call.
			Case "USER"
				moiiaSpecLim.[User] = GetNumericLong(Node)
				moiiaSpecLim.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "DSBL"
				moiiaSpecLim.Dsbl = GetNumericLong(Node)
				moiiaSpecLim.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			' Unknown names are logged as a failure with the node's full XML, and the record is
			' left unchanged.
			Case Else
				moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

		End Select

	End Sub

	''' <summary>
	''' Handles one element for the network-info record in the same call-per-element way, with no
	''' flag bits and no Alarm handling.
	''' </summary>
	Private Sub ParseNetInf(ByVal FieldName As String, ByVal Node As Xml.XmlNode)

		' Created on first use with no defaults set here, then reused by later calls.
		If moiiaNetInf Is Nothing Then moiiaNetInf = New Interop.quameTo.NetInf

		Select Case FieldName.ToUpper
			Case "NET"
				' NET is written only while it still equals its default, so a repeated NET element
				' does not replace a non-default value.
				If moiiaNetInf.Net = Nothing Then
					moiiaNetInf.Net = GetNumericLong(Node)
					moiiaNetInf.NetFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "NAME"
				' NAME is written only while the current name has zero length, so the first
				' non-empty name is kept and later ones are ignored.
				If moiiaNetInf.Name.Length = Nothing Then
					moiiaNetInf.Name = Node.InnerText
					moiiaNetInf.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If

			Case "TEXT"
				' TEXT and ABBR take the raw inner text and overwrite on every call.
				moiiaNetInf.Text = Node.InnerText
				moiiaNetInf.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "ABBR"
				moiiaNetInf.Abbr = Node.InnerText
				moiiaNetInf.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "FCTR"
				' FCTR is parsed as a double; USER and DSBL below are parsed as whole numbers, and
				' all three overwrite on each call.
				moiiaNetInf.Fctr = GetNumericDouble(Node)
				moiiaNetInf.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "USER"
				moiiaNetInf.[User] = GetNumericLong(Node)
				moiiaNetInf.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case "DSBL"
				moiiaNetInf.Dsbl = GetNumericLong(Node)
				moiiaNetInf.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

			Case Else
				' Unknown names are logged as a failure with the node's XML, and the record is
				' left unchanged.
				moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

		End Select

	End Sub

#End Region 'Private Methods

End Class
