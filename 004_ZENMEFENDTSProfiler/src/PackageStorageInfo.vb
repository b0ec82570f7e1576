''' <summary>
''' Holds where a package is stored and how to reach it, as plain public fields, and keeps such
''' records in a typed list built on CollectionBase. Each member of the list passes straight to the
''' inner List once its argument is typed.
''' </summary>
Public Class PackageStorageInfo

	Public PackageFilePath As String
	Public PackageName As String
	Public PackageVersion As String
	Public PackageID As String
	Public PackagePassword As String
	Public PackageLocationType As ZENMEFEN.Common.WrapperGlobalDef.enumConnectionLocationType

	Public SqlServerName As String
	Public SqlUserName As String
	Public SqlPassword As String
	Public UseWinAuth As Boolean
End Class

''' <summary>
''' Package storage info collection.
''' </summary>
Public Class PackageStorageInfoCollection
	Inherits CollectionBase

	''' <summary>
	''' Indexer which returns package storage info based on its position.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal index As Integer) As PackageStorageInfo
		Get
			' An index outside zero to Count minus one throws ArgumentOutOfRangeException.
			Return CType(List.Item(index), PackageStorageInfo)
		End Get
	End Property

	''' <summary>
	''' Add new package storage info
	''' </summary>
	Public Function Add(ByVal packagestorageinfo As PackageStorageInfo) As Integer
		' Returns the zero-based position of the new entry, which equals the Count before adding.
		Return (List.Add(packagestorageinfo))
	End Function

	Public Function IndexOf(ByVal packagestorageinfo As PackageStorageInfo) As Integer
		Return (List.IndexOf(packagestorageinfo))
	End Function

	Public Sub Insert(ByVal index As Integer, ByVal packagestorageinfo As PackageStorageInfo)
		List.Insert(index, packagestorageinfo)
	End Sub

	Public Sub Remove(ByVal packagestorageinfo As PackageStorageInfo)
		' Throws ArgumentException when the item is absent. Remove, IndexOf and Contains match by
		' reference, because PackageStorageInfo does not override Equals.
		List.Remove(packagestorageinfo)
	End Sub

	Public Sub RemoveAt(ByVal index As Integer)
		List.RemoveAt(index)
	End Sub

	Public Function Contains(ByVal packagestorageinfo As PackageStorageInfo) As Boolean
		Return (List.Contains(packagestorageinfo))
	End Function
End Class
