' Stand-in for the framework's System.Management (WMI), which Mono does not implement. It holds
' only the members the licence code calls and answers just the query it makes: the
' VolumeSerialNumber of a Win32_LogicalDisk, computed from the file system this machine's root is
' mounted from, so that a licence file copied to another machine fails its check.
Option Strict Off
Option Explicit On

Namespace Global.System.Management

	Public Class ManagementObject
		Private ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

		Friend Sub New(ByVal Name As String, ByVal Value As Object)
			Values(Name) = Value
		End Sub

		Default Public ReadOnly Property Item(ByVal PropertyName As String) As Object
			Get
				Return Values(PropertyName)
			End Get
		End Property
	End Class

	Public Class ManagementObjectCollection
		Implements IEnumerable, IDisposable

		Private ReadOnly Items As New List(Of ManagementObject)

		Friend Sub Add(ByVal Item As ManagementObject)
			Items.Add(Item)
		End Sub

		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return Items.GetEnumerator()
		End Function

		Public Sub Dispose() Implements IDisposable.Dispose
		End Sub
	End Class

	Public Class ManagementObjectSearcher
		Implements IDisposable

		Private ReadOnly Query As String

		Public Sub New(ByVal QueryString As String)
			Query = QueryString
		End Sub

		Public Function [Get]() As ManagementObjectCollection
			Dim Result As New ManagementObjectCollection
			If Query.IndexOf("Win32_LogicalDisk", StringComparison.OrdinalIgnoreCase) >= 0 _
				And Query.IndexOf("VolumeSerialNumber", StringComparison.OrdinalIgnoreCase) >= 0 Then
				Result.Add(New ManagementObject("VolumeSerialNumber", VolumeSerialNumber()))
			End If
			Return Result
		End Function

		' Eight hex digits from the root mount (device, file system and source) and the machine id.
		Private Shared Function VolumeSerialNumber() As String
			Dim Identity As String = ""
			For Each Line As String In IO.File.ReadAllLines("/proc/self/mountinfo")
				Dim Fields() As String = Line.Split(" "c)
				If Fields.Length > 4 AndAlso Fields(4) = "/" Then Identity = Line.Substring(Line.IndexOf(" - ") + 3) & Fields(2)
			Next
			If IO.File.Exists("/etc/machine-id") Then Identity &= IO.File.ReadAllText("/etc/machine-id").Trim()
			Dim Hash As UInteger = 2166136261UI
			For Each C As Char In Identity
				Hash = CUInt((CULng(Hash Xor AscW(C)) * 16777619UL) And &HFFFFFFFFUL)
			Next
			Return Hash.ToString("X8")
		End Function

		Public Sub Dispose() Implements IDisposable.Dispose
		End Sub
	End Class

End Namespace
