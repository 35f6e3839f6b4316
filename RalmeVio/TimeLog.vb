''' <summary>
''' Records labelled timestamps for timing runs of code, keeping two independent sets of marks,
''' start time, previous mark and running total, chosen by CurSet. Tick, Clear and ClearAll act only
''' when Enabled is True (False by default), while GetCurTick always measures and reports seconds
''' since the set's start and since the previous mark, then moves that previous mark to now.
''' ClearShow and ShowCurTime pass that timing text to tr only when IsDev is set. CurSet is private
''' and nothing in the class changes it, so every call works on set 1.
''' </summary>
Public Class TimeLog
	Implements IDisposable

	Public Enabled As Boolean = False
	Private InitTick1 As Long
	Private InitTick2 As Long
	Private PrevTick1 As Long
	Private PrevTick2 As Long
	Private TickTime1 As New ArrayList
	Private TickTime2 As New ArrayList
	Private TickLabel1 As New ArrayList
	Private TickLabel2 As New ArrayList
	Private AllTime1 As Long
	Private AllTime2 As Long
	Private CurSet As Integer = 1

	Public Sub New()
		InitTick1 = DateTime.Now.Ticks
		InitTick2 = DateTime.Now.Ticks
		PrevTick1 = InitTick1
		PrevTick2 = InitTick2
		AllTime1 = 0
		AllTime2 = 0
	End Sub

	Public Sub Tick(ByVal lStr As String)
		If Enabled Then
			' An empty label falls through to Tick(), which numbers the mark itself, e.g. the
			' third mark becomes Label:3.
			If lStr.Length = 0 Then
				Tick()
			Else
				If CurSet = 1 Then
					TickTime1.Add(DateTime.Now.Ticks)
					TickLabel1.Add(lStr)
					AllTime1 = CLng(TickTime1(TickTime1.Count - 1)) - InitTick1
					PrevTick1 = CLng(TickTime1(TickTime1.Count - 1))
				Else
					TickTime2.Add(DateTime.Now.Ticks)
					TickLabel2.Add(lStr)
					AllTime2 = CLng(TickTime2(TickTime2.Count - 1)) - InitTick2
					PrevTick2 = CLng(TickTime2(TickTime2.Count - 1))
				End If
			End If
		End If
	End Sub

	Public Sub Tick()
		If Enabled Then
			If CurSet = 1 Then
				TickTime1.Add(DateTime.Now.Ticks)
				TickLabel1.Add("Label:" & (TickLabel1.Count + 1).ToString.Trim)
				AllTime1 = CLng(TickTime1(TickTime1.Count - 1)) - InitTick1
				PrevTick1 = CLng(TickTime1(TickTime1.Count - 1))
			Else
				TickTime2.Add(DateTime.Now.Ticks)
				TickLabel2.Add("Label:" & (TickLabel2.Count + 1).ToString.Trim)
				AllTime2 = CLng(TickTime2(TickTime2.Count - 1)) - InitTick2
				PrevTick2 = CLng(TickTime2(TickTime2.Count - 1))
			End If
		End If
	End Sub

	Public Sub Clear()
		If Enabled Then
			If CurSet = 1 Then
				TickTime1 = New ArrayList
				TickLabel1 = New ArrayList
				InitTick1 = DateTime.Now.Ticks
				PrevTick1 = InitTick1
				AllTime1 = 0
			Else
				TickTime2 = New ArrayList
				TickLabel2 = New ArrayList
				InitTick2 = DateTime.Now.Ticks
				PrevTick2 = InitTick2
				AllTime2 = 0
			End If
		End If
	End Sub

	Public Sub ClearAll()
		If Enabled Then
			TickTime1 = New ArrayList
			TickLabel1 = New ArrayList
			InitTick1 = DateTime.Now.Ticks
			PrevTick1 = InitTick1
			TickTime2 = New ArrayList
			TickLabel2 = New ArrayList
			InitTick2 = DateTime.Now.Ticks
			PrevTick2 = InitTick2
			AllTime1 = 0
			AllTime2 = 0
		End If
	End Sub

	Public Function GetCurTick() As String
		Dim Time1 As Decimal
		Dim Time2 As Decimal
		Dim cl1 As Long = DateTime.Now.Ticks
		If CurSet = 1 Then
			' Ticks are 100-nanosecond units, so dividing by 10,000,000 gives seconds: 15,000,000
			' ticks shows as 001.500 under the format below, and negative values appear in
			' parentheses.
			Time1 = (cl1 - InitTick1) / 10000000
			Time2 = (cl1 - PrevTick1) / 10000000
			AllTime1 = cl1 - InitTick1
			PrevTick1 = cl1
		Else
			Time1 = (cl1 - InitTick2) / 10000000
			Time2 = (cl1 - PrevTick2) / 10000000
			AllTime2 = cl1 - InitTick2
			PrevTick2 = cl1
		End If
		Return Time1.ToString("###,###000.000;(###,###000.000)") & "  " & Time2.ToString("###,###000.000;(###,###000.000)")
	End Function

	Public Sub ClearShow(ByVal Str1 As String)
		If IsDev Then
			' Clear does nothing while Enabled is False, so the reported time then still counts
			' from construction or the last reset.
			Clear()
			tr(GetCurTick() & "  " & Str1)
		End If
	End Sub

    Public Sub ShowCurTime(ByVal Str1 As String)
		If IsDev Then
			tr(GetCurTick() & "  " & Str1)
		End If
	End Sub

#Region " IDisposable Support "
	' Do not change or add Overridable to these methods.
	' Put cleanup code in Dispose(ByVal disposing As Boolean).
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			' Afterwards the lists are Nothing, so an enabled Tick must not run until Clear or
			' ClearAll creates new lists.
			TickTime1.Clear()
			TickTime1 = Nothing
			TickTime2.Clear()
			TickTime2 = Nothing
			TickLabel1.Clear()
			TickLabel1 = Nothing
			TickLabel2.Clear()
			TickLabel2 = Nothing
			InitTick1 = 0
			InitTick2 = 0
		End If
	End Sub
#End Region

End Class
