' Keeps welneZaBase items in a CollectionBase list and saves the whole list to one XML file with
' XmlSerializer. Deserialize reads it back. A save first clears each item's NewItem flag by
' default. Lookups and removals go by EntryID or by eGWID.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Typed list of welneZaBase items that is saved to one XML file and read back.
''' </summary>
<Serializable()> Public Class welneZaBaseCol
	Inherits CollectionBase


#Region "Properties"
	Public Overridable Function Add(ByVal Value As welneZaBase) As Int32
		Return MyBase.List.Add(Value)
	End Function

	Default Public Overridable Property Item(ByVal Index As Integer) As welneZaBase
		Get
			Return CType(MyBase.List.Item(Index), welneZaBase)
		End Get
		Set(ByVal Value As welneZaBase)
			MyBase.List.Item(Index) = Value
		End Set
	End Property

	''' <summary>
	''' ClearNewFlag defaults to True, so an ordinary save sets NewItem to False on the in-memory
	''' items, not just in the file. The StreamWriter replaces any existing file.
	''' </summary>
	Public Shared Sub Serialize(ByVal filename As String, ByVal col As welneZaBaseCol, Optional ByVal ClearNewFlag As Boolean = True)
		Try

			If ClearNewFlag Then
				For Each oeGWItem As welneZaBase In col
					oeGWItem.NewItem = False
				Next oeGWItem
			End If

			Dim x As XmlSerializer = New XmlSerializer(GetType(welneZaBaseCol))
			Using writer As StreamWriter = New StreamWriter(filename)
				x.Serialize(writer, col)
			End Using

		Catch ex As InvalidOperationException
			' XmlSerializer raises InvalidOperationException when it meets an item of a runtime
			' type it was not told about. That case is rethrown as a general Exception carrying
			' this hint instead of the original error.
			Throw New Exception("Check class cItem, all derrived classes must be listed with the [ XmlInclude(GetType(derrivedClass)) ] attribute!")
		End Try
	End Sub

	Public Shared Function Deserialize(ByVal filename As String) As welneZaBaseCol
		Try
			' A missing file is not an error. It yields an empty collection, so the first run
			' starts with no items.
			If File.Exists(filename) Then
				Using fs As FileStream = New FileStream(filename, FileMode.Open)
					Dim x As XmlSerializer = New XmlSerializer(GetType(welneZaBaseCol))
					Dim reader As System.Xml.XmlReader = New System.Xml.XmlTextReader(fs)

					' CanDeserialize tests only the root element. A file with a different root
					' leaves the Using block and reaches the throw below.
					If x.CanDeserialize(reader) Then
						Return CType(x.Deserialize(reader), welneZaBaseCol)
					End If
				End Using
				Throw New InvalidOperationException(filename & " is not a sync database.")
			Else
				Return New welneZaBaseCol()
			End If
		Catch ex As InvalidOperationException
			' A file that cannot be read reaches the caller as this exception, never as Nothing.
			Throw
		Catch ex As Exception
			' Other failures, such as a locked or unreadable file, are shown in a message box and
			' then raised again to the caller.
			MsgBox(ex.ToString)
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Removes only the first item whose EntryID matches. Returning right after Remove keeps the
	''' For Each from going on over the changed list.
	''' </summary>
	Public Function Remove(ByVal pstrEntryID As String) As Boolean
		Dim oeGWNext As welneZaBase
		For Each oeGWNext In MyBase.List
			If oeGWNext.EntryID = pstrEntryID Then
				MyBase.List.Remove(oeGWNext)
				Return True
			End If
		Next
		Return False
	End Function

	''' <summary>
	''' Same rule as the EntryID overload, keyed on eGWID: the first match only, with False when
	''' nothing matches.
	''' </summary>
	Public Function Remove(ByVal pinteGWID As Integer) As Boolean
		Dim oeGWNext As welneZaBase
		For Each oeGWNext In MyBase.List
			If oeGWNext.eGWID = pinteGWID Then
				MyBase.List.Remove(oeGWNext)
				Return True
			End If
		Next
		Return False
	End Function
#End Region

End Class
