Imports custom_dorvito.common_parameter
''' <summary>
''' Neither routine takes inputs or returns results other than a status code. heatload, Tac, Tah,
''' Blr, the rated capacities and powers, the bin hours, monthdata and the season totals are all
''' members reached through the common_parameter import. Each call overwrites monthdata and every
''' total it resets, so a caller must read them before calling either function again.
''' </summary>
Public Class apfculation


    ''' <summary>
    ''' Runs the seasonal calculation for capacity-control type comp_type (1, 2, 3 or 4) and fills
    ''' monthdata and the class totals. Returns 0 on success and 1 for any other type. monthdata
    ''' rows are months 0 to 11. Its columns are: 0 cooling load, 1 cooling energy, 3 heating load,
    ''' 4 heating energy including heater, 5 heater energy.
    ''' </summary>
    Public Function jra4048(ByVal comp_type As Integer) As Integer

        ' ReDim without Preserve gives a fresh zeroed array, so the monthly += sums start from
        ' zero on every call. The same holds for each ReDim inside the cases, so no array values
        ' carry over between types.
        ReDim monthdata(11, 6)
        ' i walks the temperature bins. k, n, od and nn are the month index 0 to 11 in the
        ' different loops.
        Dim i, k, n, od, nn As Integer
        ' One row per whole-degree cooling bin from mintemp_c to maxtemp_c inclusive, so a range
        ' of 20 to 40 gives 21 rows. Each case ReDims it with the column count its own steps need.
        Dim month_c(maxtemp_c - mintemp_c, 7) As Single
        ' Same layout for heating bins from mintemp_h to maxtemp_h. The heating part of each case
        ' ReDims it again before use.
        Dim month_h(maxtemp_h - mintemp_h, 11) As Single
        ' Each row of equip_c is a capacity/power point: column 0 is capacity and column 1 is
        ' power. Each case ReDims it to its own row count before filling it.
        Dim equip_c(1, 1) As Single
        ' Rows of breakbalance_c hold the Tac anchor and the temperatures where the load line
        ' meets a capacity line. Column use depends on the case.
        Dim breakbalance_c(1, 3) As Single
        ' equip_h and breakbalance_h follow the same pattern for heating and are also resized
        ' inside each case.
        Dim equip_h(11, 1) As Single
        Dim breakbalance_h(7, 4) As Single

        ' Each known type runs the cooling pass first and the heating pass second, and both passes
        ' write into the same monthdata month rows. Case Else leaves before either pass, so it
        ' resets no totals.
        Select Case comp_type

            ' Single-stage unit. It has one rated capacity line, a load factor of load over
            ' capacity capped at 1, and energy scaled by that factor. Heating adds a heater for
            ' any load above the compressor capacity.
            Case 1   '1划分仅冷型or冷暖型
                '制冷定额工况
                ReDim equip_c(1, 1)
                ReDim breakbalance_c(1, 3)
                ReDim month_c(maxtemp_c - mintemp_c, 7)
                ' The totals are reset here rather than at the top because the cooling loop only
                ' ever adds to them.
                totalCSTE = 0
                totalCLoad = 0

                ' Row 0 is the rated point at 35 and anchors every cooling line in this case.
                equip_c(0, 0) = coolratedability
                equip_c(0, 1) = coolratedpower


                If multitype = False Then
                    ' equip_c(1,*) is the point six degrees below 35. Every cooling capacity and
                    ' power line here interpolates between 35 and 29 with the divisor 6.
                    equip_c(1, 0) = equip_c(0, 0) * 1.077
                Else
                    equip_c(1, 0) = equip_c(0, 0) * 1.015
                End If

                ' Power at 29 is 0.914 of rated without multitype and 0.94 with it. Capacity rises
                ' and power falls toward the cooler point, because the capacity factors are above
                ' 1 and the power factors below 1.
                If multitype = False Then
                    equip_c(1, 1) = equip_c(0, 1) * 0.914
                Else
                    equip_c(1, 1) = equip_c(0, 1) * 0.94
                End If
                '平衡点

                breakbalance_c(0, 0) = Tac
                ' At the temperature Tac the numerator is zero, so this load is 0 for any Tac
                ' other than 35.
                breakbalance_c(0, 1) = heatload * (breakbalance_c(0, 0) - Tac) / (35 - Tac)
                ' Capacity of the rated line at Tac. For Tac 23 the factor (35 − 23)/6 = 2 doubles
                ' the 35-to-29 rise, so 4000 and 4308 give 4616.
                breakbalance_c(0, 2) = equip_c(0, 0) + (equip_c(1, 0) - equip_c(0, 0)) * (35 - breakbalance_c(0, 0)) / 6
                ' Solves load(t) = capacity(t) for t. Load rises linearly from 0 at Tac to
                ' heatload at 35. Capacity runs linearly from equip_c(1,0) at 29 to equip_c(0,0)
                ' at 35. Example: Tac 23, heatload 5000, capacity 4000 at 35 and 4308 at 29 give
                ' about 32.9.
                breakbalance_c(1, 0) = (equip_c(0, 0) + Tac * heatload / (35 - Tac) + 35 * (equip_c(1, 0) - equip_c(0, 0)) / 6) / (heatload / (35 - Tac) + (equip_c(1, 0) - equip_c(0, 0)) / 6)
                ' Load and capacity at the balance temperature come out equal, because
                ' breakbalance_c(1,0) solves exactly that equation. With the example numbers both
                ' are about 4110.
                breakbalance_c(1, 1) = heatload * (breakbalance_c(1, 0) - Tac) / (35 - Tac)
                breakbalance_c(1, 2) = equip_c(0, 0) + (equip_c(1, 0) - equip_c(0, 0)) * (35 - breakbalance_c(1, 0)) / 6

                '制冷运行小时数
                For k = 0 To 11
                    ' Bin i covers temperature mintemp_c + i. temparray_cmonth(k, i) holds the
                    ' hours of month k in that bin, so its second dimension must reach maxtemp_c −
                    ' mintemp_c.
                    For i = 0 To maxtemp_c - mintemp_c
                        month_c(i, 0) = mintemp_c + i
                        If month_c(i, 0) >= mintemp_c Then
                            ' Hours for this month and bin. Bins with no hours skip every step
                            ' below and add nothing to the totals.
                            month_c(i, 1) = temparray_cmonth(k, i)
                            If month_c(i, 1) > 0 Then
                                If month_c(i, 0) - Tac >= 0 Then
                                    ' Load is 0 at Tac and heatload at 35. With Tac 23 and
                                    ' heatload 5000, t = 29 gives 2500. Bins below Tac get zero
                                    ' load and so zero energy. If Tac were 35, VB's / would give
                                    ' Infinity or NaN rather than throw.
                                    month_c(i, 2) = heatload * (month_c(i, 0) - Tac) / (35 - Tac)
                                Else
                                    month_c(i, 2) = 0
                                End If
                                ' Capacity is equip_c(0,0) at 35 and equip_c(1,0) at 29. With 5000
                                ' and 5385 at those points, t = 32 gives 5192.5. Outside 29 to 35
                                ' the same formula extrapolates.
                                month_c(i, 3) = equip_c(0, 0) + (equip_c(1, 0) - equip_c(0, 0)) * (35 - month_c(i, 0)) / 6
                                ' Column 4 is the load factor. A load of 2500 against a capacity
                                ' of 5000 gives 0.5. Any load at or above capacity gives 1, so
                                ' energy never assumes more than full-capacity running.
                                If month_c(i, 2) >= month_c(i, 3) Then
                                    month_c(i, 4) = 1
                                Else
                                    month_c(i, 4) = month_c(i, 2) / month_c(i, 3)
                                End If

                                ' Part-load factor: a load factor of 0.6 gives 0.9, and 1 gives 1.
                                ' Dividing energy by it raises energy at low load.
                                month_c(i, 5) = 1 - 0.25 * (1 - month_c(i, 4))
                                ' When load equals capacity both branches add the same value, so
                                ' this strict test agrees with the >= test above.
                                If month_c(i, 2) > month_c(i, 3) Then
                                    ' The cooling load total counts only what the unit delivers,
                                    ' min(load, capacity) × hours. A load of 4200 against a
                                    ' capacity of 4000 for 10 hours adds 40000, not 42000.
                                    totalCLoad += month_c(i, 3) * month_c(i, 1)
                                    monthdata(k, 0) += (month_c(i, 3) * month_c(i, 1))
                                Else
                                    totalCLoad += month_c(i, 2) * month_c(i, 1)
                                    monthdata(k, 0) += (month_c(i, 2) * month_c(i, 1))
                                End If

                                ' Power runs along the same 35-to-29 line shape as capacity, using
                                ' equip_c(0,1) and equip_c(1,1).
                                month_c(i, 6) = equip_c(0, 1) + (equip_c(1, 1) - equip_c(0, 1)) * (35 - month_c(i, 0)) / 6

                                ' Bin energy is load factor × power × hours ÷ part-load factor.
                                ' Example: 0.5 × 1500 × 10 ÷ 0.875 ≈ 8571.
                                month_c(i, 7) = (month_c(i, 4) * month_c(i, 6) * month_c(i, 1)) / month_c(i, 5)
                                ' Each bin adds the same energy to the season total and to month
                                ' k's column 1. Summed over the twelve rows, monthdata column 1
                                ' therefore equals totalCSTE.
                                totalCSTE += month_c(i, 7)
                                monthdata(k, 1) += month_c(i, 7)
                            End If
                        End If
                    Next
                Next


                '各月制热数据
                ReDim equip_h(3, 1)
                ' Columns: 0 temperature, 1 hours, 2 load, 3 capacity, 4 power, 5 load factor, 6
                ' part-load factor, 7 hourly compressor energy, 8 compressor energy, 9 heater
                ' output, 10 heater energy, 11 total energy.
                ReDim month_h(maxtemp_h - mintemp_h, 11)
                ' totalAircon needs no reset in this case because the loop below assigns it
                ' instead of adding to it.
                totalHSTE = 0
                totalHeater = 0
                totalHLoad = 0

                ' Row 0 is the rated heating point, the 7-degree end of the 14-degree capacity and
                ' power lines.
                equip_h(0, 0) = heatratedability
                equip_h(0, 1) = heatratedpower

                ' Row 1 is the low-temperature rating, the 2-degree end of the 9-degree lines used
                ' between -7 and 5.5.
                equip_h(1, 0) = heatlowratedability
                equip_h(1, 1) = heatlowratedpower

                ' Row 2 is the -7 point shared by both heating lines: 0.64 of rated capacity and
                ' 0.82 of rated power. With a rating of 5000 and 1500 it is 3200 and 1230.
                equip_h(2, 0) = equip_h(0, 0) * 0.64
                equip_h(2, 1) = equip_h(0, 1) * 0.82
                ' Row 3 evaluates the 14-degree line at 2. Moving 5 degrees down from 7 removes
                ' 5/14 of the 0.36 drop, so a rated 5000 gives 5000 − 642.9 ≈ 4357.
                equip_h(3, 0) = ((equip_h(0, 0) * 0.36) / 14) * -5 + equip_h(0, 0)
                ' Power at 2 on the same line loses 5/14 of the 0.18 drop, so a rated 1500 gives
                ' about 1403.6.
                equip_h(3, 1) = ((equip_h(0, 1) * 0.18) / 14) * -5 + equip_h(0, 1)

                For n = 0 To 11
                    For i = 0 To maxtemp_h - mintemp_h
                        ' Heating bins start at mintemp_h. Their hours come from
                        ' temparray_hmonth(n, i), the heating counterpart of the cooling table.
                        month_h(i, 0) = mintemp_h + i
                        If month_h(i, 0) <= maxtemp_h Then
                            month_h(i, 1) = temparray_hmonth(n, i)
                            If month_h(i, 1) > 0 Then
                                ' Heating load falls linearly to zero at Tah and is clamped at
                                ' zero above it. With heatload × Blr = 4000 and Tah 16, 0 °C gives
                                ' 4000 and 8 °C gives 2000.
                                month_h(i, 2) = heatload * Blr * (1 - (month_h(i, 0) / Tah))
                                If month_h(i, 2) <= 0 Then
                                    month_h(i, 2) = 0
                                End If
                                ' Heating load enters the totals before capacity is considered, so
                                ' it counts the full demand, including the part the heater meets
                                ' later.
                                totalHLoad += month_h(i, 2) * month_h(i, 1)
                                monthdata(n, 3) += month_h(i, 2) * month_h(i, 1)
                                If month_h(i, 0) <= -7 Or month_h(i, 0) >= 5.5 Then
                                    ' Outside -7 to 5.5, capacity follows the line through
                                    ' equip_h(2,0) at -7 and the rated value at 7. At exactly -7
                                    ' both lines give equip_h(2,0), so the boundary choice there
                                    ' changes nothing.
                                    month_h(i, 3) = equip_h(2, 0) + ((equip_h(0, 0) - equip_h(2, 0)) * (month_h(i, 0) + 7) / 14)
                                Else
                                    ' Between -7 and 5.5, capacity follows the line through
                                    ' equip_h(2,0) at -7 and the low-temperature rating at 2,
                                    ' hence the divisor 9.
                                    month_h(i, 3) = equip_h(2, 0) + ((equip_h(1, 0) - equip_h(2, 0)) * (month_h(i, 0) + 7) / 9)
                                End If

                                If month_h(i, 0) <= -7 Or month_h(i, 0) >= 5.5 Then
                                    ' Power uses the same two lines and ranges as capacity, so the
                                    ' pair stays consistent in every bin.
                                    month_h(i, 4) = equip_h(2, 1) + ((equip_h(0, 1) - equip_h(2, 1)) * (month_h(i, 0) + 7) / 14)
                                Else
                                    month_h(i, 4) = equip_h(2, 1) + ((equip_h(1, 1) - equip_h(2, 1)) * (month_h(i, 0) + 7) / 9)
                                End If
                                ' Column 5 is the load factor. The test is <=, so a load exactly
                                ' at capacity gives 1 from either branch.
                                If month_h(i, 2) <= month_h(i, 3) Then
                                    month_h(i, 5) = month_h(i, 2) / month_h(i, 3)
                                Else
                                    month_h(i, 5) = 1
                                End If
                                ' Part-load factor as in cooling: a load factor of 0.5 gives
                                ' 0.875.
                                month_h(i, 6) = 1 - 0.25 * (1 - month_h(i, 5))
                                ' Hourly compressor energy is load factor × power ÷ part-load
                                ' factor. With 0.5, 1200 and 0.875 this is about 685.7 per hour.
                                month_h(i, 7) = month_h(i, 5) * month_h(i, 4) / month_h(i, 6)
                                ' Compressor energy for the bin: the hourly value times this
                                ' month's hours in the bin.
                                month_h(i, 8) = month_h(i, 7) * month_h(i, 1)
                                ' When load equals capacity the heater output is zero either way,
                                ' so >= here gives the same result as >.
                                If month_h(i, 2) >= month_h(i, 3) Then
                                    ' Load above capacity is the heater output. It is added to
                                    ' energy one to one, with no efficiency applied.
                                    month_h(i, 9) = month_h(i, 2) - month_h(i, 3)
                                Else
                                    month_h(i, 9) = 0
                                End If
                                ' Heater energy goes into its own total and monthdata column 5. It
                                ' goes again into column 4 through column 11, so column 4 includes
                                ' column 5.
                                month_h(i, 10) = month_h(i, 9) * month_h(i, 1)
                                totalHeater += month_h(i, 10)
                                monthdata(n, 5) += month_h(i, 10)
                                month_h(i, 11) = month_h(i, 8) + month_h(i, 10)
                                totalHSTE += month_h(i, 11)
                                monthdata(n, 4) += month_h(i, 11)
                                ' This is the compressor-only heating energy. It is overwritten on
                                ' each bin, so only the value after the last bin counts.
                                totalAircon = totalHSTE - totalHeater

                            End If
                        End If
                    Next
                Next


            ' In this type, rated and half capacity each get their own 35/29 line. Efficiency is
            ' interpolated between the balance points of the load with each line.
            Case 2

                '各月制冷数据
                ReDim equip_c(3, 1)
                ' breakbalance_c rows are: 0 at Tac, 1 the half-capacity balance, 2 the rated
                ' balance. Columns are: 0 temperature, 1 load, 2 capacity, 3 power, 4
                ' capacity/power.
                ReDim breakbalance_c(3, 4)
                ' Columns: 0 temperature, 1 hours, 2 load, 3 half capacity, 4 rated capacity, 5
                ' half-stage load factor, 7 part-load factor, 8 half power, 9 rated power, 10 and
                ' 11 half and rated ratios, 12 interpolated ratio, 13 hourly energy, 14 bin
                ' energy.
                ReDim month_c(maxtemp_c - mintemp_c, 14)
                totalCSTE = 0
                totalCLoad = 0
                ' Rows 0 and 1 are the rated and half points at 35. Rows 2 and 3 below are the
                ' same two points moved to 29 with the shared factors.
                equip_c(0, 0) = coolratedability
                equip_c(0, 1) = coolratedpower
                equip_c(1, 0) = coolhalfability
                equip_c(1, 1) = coolhalfpower

                If multitype = False Then
                    equip_c(2, 0) = equip_c(0, 0) * 1.077
                    equip_c(2, 1) = equip_c(0, 1) * 0.914
                    equip_c(3, 0) = equip_c(1, 0) * 1.077
                    equip_c(3, 1) = equip_c(1, 1) * 0.914
                Else
                    equip_c(2, 0) = equip_c(0, 0) * 1.015
                    equip_c(2, 1) = equip_c(0, 1) * 0.94
                    equip_c(3, 0) = equip_c(1, 0) * 1.015
                    equip_c(3, 1) = equip_c(1, 1) * 0.94
                End If
                '平衡点
                breakbalance_c(0, 0) = Tac
                ' Half-capacity balance point: the type 1 equation solved against the half line.
                ' Tac 23, heatload 5000, and a half capacity of 2000 at 35 and 2154 at 29 give
                ' 12481.7 / 442.33 ≈ 28.2.
                breakbalance_c(1, 0) = (equip_c(1, 0) + Tac * heatload / (35 - Tac) + 35 * (equip_c(3, 0) - equip_c(1, 0)) / 6) / (heatload / (35 - Tac) + (equip_c(3, 0) - equip_c(1, 0)) / 6)
                ' Rated balance point on the rated line. With the type 1 example numbers it is
                ' about 32.9. Both capacity lines fall as temperature rises while the load rises,
                ' so a half line below the rated line gives Tac < half balance < rated balance.
                breakbalance_c(2, 0) = (equip_c(0, 0) + Tac * heatload / (35 - Tac) + 35 * (equip_c(2, 0) - equip_c(0, 0)) / 6) / (heatload / (35 - Tac) + (equip_c(2, 0) - equip_c(0, 0)) / 6)
                ' Column 1 is the load at each anchor. It is 0 at Tac, and at each balance point
                ' it equals that line's capacity.
                breakbalance_c(0, 1) = heatload * (breakbalance_c(0, 0) - Tac) / (35 - Tac)
                breakbalance_c(1, 1) = heatload * (breakbalance_c(1, 0) - Tac) / (35 - Tac)
                breakbalance_c(2, 1) = heatload * (breakbalance_c(2, 0) - Tac) / (35 - Tac)
                ' Row 0 takes capacity and power from the half line, so the lowest ratio segment
                ' starts from half-stage efficiency at Tac rather than rated efficiency.
                breakbalance_c(0, 2) = equip_c(1, 0) + (equip_c(3, 0) - equip_c(1, 0)) * (35 - breakbalance_c(0, 0)) / 6
                breakbalance_c(1, 2) = equip_c(1, 0) + (equip_c(3, 0) - equip_c(1, 0)) * (35 - breakbalance_c(1, 0)) / 6
                breakbalance_c(2, 2) = equip_c(0, 0) + ((equip_c(2, 0) - equip_c(0, 0)) / 6) * (35 - breakbalance_c(2, 0))
                breakbalance_c(0, 3) = equip_c(1, 1) + (equip_c(3, 1) - equip_c(1, 1)) * (35 - breakbalance_c(0, 0)) / 6
                breakbalance_c(1, 3) = equip_c(1, 1) + (equip_c(3, 1) - equip_c(1, 1)) * (35 - breakbalance_c(1, 0)) / 6
                breakbalance_c(2, 3) = equip_c(0, 1) + (equip_c(2, 1) - equip_c(0, 1)) * (35 - breakbalance_c(2, 0)) / 6
                ' Column 4 is capacity over power at each anchor. Below the rated balance point,
                ' the bin loop interpolates only between these three ratios.
                breakbalance_c(0, 4) = breakbalance_c(0, 2) / breakbalance_c(0, 3)
                breakbalance_c(1, 4) = breakbalance_c(1, 2) / breakbalance_c(1, 3)
                breakbalance_c(2, 4) = breakbalance_c(2, 2) / breakbalance_c(2, 3)

                '制冷运行小时数
                For od = 0 To 11
                    For i = 0 To maxtemp_c - mintemp_c
                        month_c(i, 0) = mintemp_c + i
                        If month_c(i, 0) >= mintemp_c Then
                            month_c(i, 1) = temparray_cmonth(od, i)
                            If month_c(i, 1) > 0 Then
                                If month_c(i, 0) - Tac >= 0 Then
                                    month_c(i, 2) = heatload * (month_c(i, 0) - Tac) / (35 - Tac)
                                Else
                                    month_c(i, 2) = 0
                                End If
                                ' Column 3 is the half-stage capacity and column 4 the rated
                                ' capacity, each on its own 35-to-29 line at this bin's
                                ' temperature.
                                month_c(i, 3) = equip_c(1, 0) + (equip_c(3, 0) - equip_c(1, 0)) * (35 - month_c(i, 0)) / 6
                                month_c(i, 4) = equip_c(0, 0) + (equip_c(2, 0) - equip_c(0, 0)) * (35 - month_c(i, 0)) / 6

                                ' Column 5 is written only at or below the half balance point.
                                ' Above it neither branch runs and the bin keeps whatever value
                                ' the array holds. Column 7, built from column 5, enters energy
                                ' only in the lowest range, so that value does not reach the
                                ' totals.
                                If month_c(i, 2) >= month_c(i, 3) AndAlso month_c(i, 0) <= breakbalance_c(1, 0) Then
                                    month_c(i, 5) = 1
                                ElseIf month_c(i, 2) < month_c(i, 3) AndAlso month_c(i, 0) <= breakbalance_c(1, 0) Then
                                    month_c(i, 5) = month_c(i, 2) / month_c(i, 3)
                                End If

                                ' Part-load degradation applies only when half capacity is at
                                ' least 52.5% of rated; otherwise the factor is 1.
                                If equip_c(0, 0) * 0.525 <= equip_c(1, 0) Then
                                    month_c(i, 7) = 1 - 0.25 * (1 - month_c(i, 5))
                                Else
                                    month_c(i, 7) = 1
                                End If

                                ' Half-stage and rated power at this bin, on lines of the same
                                ' shape as the capacities.
                                month_c(i, 8) = equip_c(1, 1) + (equip_c(3, 1) - equip_c(1, 1)) * (35 - month_c(i, 0)) / 6
                                month_c(i, 9) = equip_c(0, 1) + (equip_c(2, 1) - equip_c(0, 1)) * (35 - month_c(i, 0)) / 6
                                ' Capacity-over-power ratios at this bin. Column 11, the rated
                                ' ratio, becomes the efficiency above the rated balance point.
                                month_c(i, 10) = month_c(i, 3) / month_c(i, 8)
                                month_c(i, 11) = month_c(i, 4) / month_c(i, 9)

                                If month_c(i, 0) <= breakbalance_c(1, 0) Then
                                    ' Below the half balance point the capacity/power ratio is
                                    ' interpolated from its Tac value to its value at
                                    ' breakbalance_c(1,0). Between the two balance points it runs
                                    ' on to the rated-line value. Above the rated balance point it
                                    ' is the rated line's own ratio.
                                    month_c(i, 12) = breakbalance_c(0, 4) + ((breakbalance_c(1, 4) - breakbalance_c(0, 4)) * (month_c(i, 0) - Tac) / (breakbalance_c(1, 0) - Tac))
                                ElseIf month_c(i, 0) > breakbalance_c(1, 0) AndAlso month_c(i, 0) <= breakbalance_c(2, 0) Then
                                    ' Example: a half balance of 28.2 with ratio 3.3 and a rated
                                    ' balance of 32.9 with ratio 3.0. A bin at 30 gets 3.3 − 0.3 ×
                                    ' 1.8/4.7 ≈ 3.19.
                                    month_c(i, 12) = breakbalance_c(1, 4) + ((breakbalance_c(2, 4) - breakbalance_c(1, 4)) * (month_c(i, 0) - breakbalance_c(1, 0)) / (breakbalance_c(2, 0) - breakbalance_c(1, 0)))
                                ElseIf month_c(i, 0) > breakbalance_c(2, 0) Then
                                    month_c(i, 12) = month_c(i, 11)
                                End If


                                If month_c(i, 0) <= breakbalance_c(1, 0) Then
                                    ' Hourly energy is load divided by the interpolated ratio. The
                                    ' part-load factor enters only in the lowest range.
                                    month_c(i, 13) = month_c(i, 2) / (month_c(i, 12) * month_c(i, 7))
                                ElseIf month_c(i, 0) > breakbalance_c(1, 0) AndAlso month_c(i, 0) <= breakbalance_c(2, 0) Then
                                    ' Between the balance points, energy is load over ratio with
                                    ' no part-load factor. A load of 3000 at ratio 3.19 gives
                                    ' about 940 per hour.
                                    month_c(i, 13) = month_c(i, 2) / month_c(i, 12)
                                ElseIf month_c(i, 0) > breakbalance_c(2, 0) Then
                                    ' Above the rated balance point the unit runs at full rated
                                    ' capacity, so hourly energy is the rated-line power itself.
                                    month_c(i, 13) = month_c(i, 9)
                                End If

                                ' Delivered load is capped at the rated-line capacity, not the
                                ' half-capacity line.
                                If month_c(i, 2) > month_c(i, 4) Then
                                    totalCLoad += month_c(i, 4) * month_c(i, 1)
                                    monthdata(od, 0) += (month_c(i, 4) * month_c(i, 1))
                                Else
                                    totalCLoad += month_c(i, 2) * month_c(i, 1)
                                    monthdata(od, 0) += (month_c(i, 2) * month_c(i, 1))
                                End If

                                ' Bin energy is hours × hourly energy. Both the season total and
                                ' month od's column 1 receive it.
                                month_c(i, 14) = month_c(i, 1) * month_c(i, 13)
                                totalCSTE += month_c(i, 14)
                                monthdata(od, 1) += month_c(i, 14)
                            End If
                        End If
                    Next
                Next


                '各月制热数据
                ReDim equip_h(11, 1)
                ' Columns: 0 temperature, 1 hours, 2 load, 3 half capacity and 4 rated capacity on
                ' the 14-degree lines, 5 capacity on the line chosen by temperature range, 6 to 8
                ' load factors, 9 part-load factor, 10 ratio, 11 hourly compressor energy, 12
                ' heater output, 13 compressor energy, 14 heater energy, 15 total, 16 load ×
                ' hours.
                ReDim month_h(maxtemp_h - mintemp_h, 16)
                ' Rows 0 to 7 of breakbalance_h hold the balance points of the load line with each
                ' heating capacity line, plus the two Tah end points in rows 3 and 7.
                ReDim breakbalance_h(7, 4)
                totalHSTE = 0
                totalHeater = 0
                ' All four heating totals are reset because the loop below sums every one of them
                ' with +=. This includes totalAircon, which type 1 assigns instead.
                totalAircon = 0
                totalHLoad = 0
                equip_h(0, 0) = heatratedability
                equip_h(0, 1) = heatratedpower
                ' Row 1 is the rated 14-degree capacity line at 2, with power reduced by 5/14 of
                ' 0.199 of rated power. Row 2 scales the rated values by 0.87129/1.12 and
                ' 0.93581/1.06 and is the 2-degree end of the rated 9-degree line behind
                ' breakbalance_h(1,0).
                equip_h(1, 0) = 0.36 * equip_h(0, 0) * -5 / 14 + equip_h(0, 0)
                equip_h(1, 1) = 0.199 * equip_h(0, 1) * -5 / 14 + equip_h(0, 1)
                equip_h(2, 0) = equip_h(0, 0) * 0.87129 / 1.12
                equip_h(2, 1) = equip_h(0, 1) * 0.93581 / 1.06
                ' Rows 3 and 7 are the -7 ends of the rated and half 14-degree lines, whose 7 °C
                ' ends are rows 0 and 4.
                equip_h(3, 0) = equip_h(0, 0) * 0.64
                equip_h(3, 1) = equip_h(0, 1) * 0.82

                ' Rows 4 to 7 repeat the rated pattern for the half stage. Row 4 is the half point
                ' at 7, row 6 the 2-degree end of the half 9-degree line, and row 7 the -7 end.
                ' Row 5 is the value that row 6 divides by 1.12 and 1.06.
                equip_h(4, 0) = heathalfability
                equip_h(4, 1) = heathalfpower
                equip_h(5, 0) = equip_h(4, 0) * 0.87129
                equip_h(5, 1) = equip_h(4, 1) * 0.93581
                equip_h(6, 0) = equip_h(5, 0) / 1.12
                equip_h(6, 1) = equip_h(5, 1) / 1.06
                equip_h(7, 0) = equip_h(4, 0) * 0.64
                equip_h(7, 1) = equip_h(4, 1) * 0.82

                equip_h(8, 0) = heatlowratedability
                equip_h(8, 1) = heatlowratedpower
                ' equip_h(10,*) serves as the -7 end of the low-temperature 9-degree lines. Row 8
                ' and row 9 each serve as the 2 °C end in different places below.
                equip_h(9, 0) = equip_h(8, 0) * 1.12
                equip_h(9, 1) = equip_h(8, 1) * 1.06
                ' Row 10 is row 9 scaled by 0.734 for capacity and 0.877 for power.
                equip_h(10, 0) = equip_h(9, 0) * 0.734
                equip_h(10, 1) = equip_h(9, 1) * 0.877
                equip_h(11, 0) = equip_h(10, 0) / 0.64
                equip_h(11, 1) = equip_h(10, 1) / 0.82

                '平衡点计算
                '判断满负荷

                breakbalance_h(0, 0) = (heatload * Blr - equip_h(10, 0) - 7 * (equip_h(8, 0) - equip_h(10, 0)) / 9) / ((equip_h(8, 0) - equip_h(10, 0)) / 9 + heatload * Blr / Tah)
                ' In every breakbalance_h row, column 1 is the load at that temperature (clamped
                ' at zero), 2 capacity, 3 power, and 4 capacity divided by power.
                breakbalance_h(0, 1) = heatload * Blr * (1 - (breakbalance_h(0, 0) / Tah))
                ' The zero clamp matters only if a balance temperature lands at or above Tah,
                ' where the load formula turns negative.
                If breakbalance_h(0, 1) <= 0 Then
                    breakbalance_h(0, 1) = 0
                End If
                ' Take a load of 4000 at 0 falling to 0 at 16, and the low line running from 2000
                ' at -7 to 3000 at 2. The balance is then 1222.2 / 361.1 ≈ 3.4, where load and
                ' capacity are both about 3154.
                breakbalance_h(0, 2) = equip_h(10, 0) + ((equip_h(8, 0) - equip_h(10, 0)) * (breakbalance_h(0, 0) + 7) / 9)
                breakbalance_h(0, 3) = equip_h(10, 1) + ((equip_h(8, 1) - equip_h(10, 1)) * (breakbalance_h(0, 0) + 7) / 9)
                breakbalance_h(0, 4) = breakbalance_h(0, 2) / breakbalance_h(0, 3)

                ' Balance with the rated 9-degree line from equip_h(3,0) at -7 to equip_h(2,0) at
                ' 2, solved the same way as row 0.
                breakbalance_h(1, 0) = (heatload * Blr - equip_h(3, 0) - 7 * (equip_h(2, 0) - equip_h(3, 0)) / 9) / ((equip_h(2, 0) - equip_h(3, 0)) / 9 + heatload * Blr / Tah)
                breakbalance_h(1, 1) = heatload * Blr * (1 - (breakbalance_h(1, 0) / Tah))
                If breakbalance_h(1, 1) <= 0 Then
                    breakbalance_h(1, 1) = 0
                End If
                breakbalance_h(1, 2) = equip_h(3, 0) + ((equip_h(2, 0) - equip_h(3, 0)) * (breakbalance_h(1, 0) + 7) / 9)
                breakbalance_h(1, 3) = equip_h(3, 1) + ((equip_h(2, 1) - equip_h(3, 1)) * (breakbalance_h(1, 0) + 7) / 9)
                breakbalance_h(1, 4) = breakbalance_h(1, 2) / breakbalance_h(1, 3)

                ' Balance with the half 9-degree line. The expression equip_h(5,0)/1.12 here is
                ' computed the same way as equip_h(6,0).
                breakbalance_h(2, 0) = (heatload * Blr - equip_h(7, 0) - 7 * (equip_h(5, 0) / 1.12 - equip_h(7, 0)) / 9) / ((equip_h(5, 0) / 1.12 - equip_h(7, 0)) / 9 + heatload * Blr / Tah)
                breakbalance_h(2, 1) = heatload * Blr * (1 - (breakbalance_h(2, 0) / Tah))
                If breakbalance_h(2, 1) <= 0 Then
                    breakbalance_h(2, 1) = 0
                End If
                breakbalance_h(2, 2) = equip_h(7, 0) + (equip_h(5, 0) / 1.12 - equip_h(7, 0)) * (breakbalance_h(2, 0) + 7) / 9
                breakbalance_h(2, 3) = equip_h(7, 1) + (equip_h(5, 1) / 1.06 - equip_h(7, 1)) * (breakbalance_h(2, 0) + 7) / 9
                breakbalance_h(2, 4) = breakbalance_h(2, 2) / breakbalance_h(2, 3)


                ' Row 3 is the Tah end of the half 9-degree line, where the load is zero. It
                ' closes the ratio segment that starts at breakbalance_h(2,0).
                breakbalance_h(3, 0) = Tah
                breakbalance_h(3, 1) = heatload * Blr * (1 - (breakbalance_h(3, 0) / Tah))
                If breakbalance_h(3, 1) <= 0 Then
                    breakbalance_h(3, 1) = 0
                End If
                breakbalance_h(3, 2) = equip_h(7, 0) + (equip_h(5, 0) / 1.12 - equip_h(7, 0)) * (breakbalance_h(3, 0) + 7) / 9
                breakbalance_h(3, 3) = equip_h(7, 1) + (equip_h(5, 1) / 1.06 - equip_h(7, 1)) * (breakbalance_h(3, 0) + 7) / 9
                breakbalance_h(3, 4) = breakbalance_h(3, 2) / breakbalance_h(3, 3)

                ' Row 4 solves against the low-temperature line from equip_h(10,0) at -7 to
                ' equip_h(9,0) at 2. That is the line column 5 uses at or below -7 and at 5.5 and
                ' above.
                breakbalance_h(4, 0) = (heatload * Blr - equip_h(10, 0) - 7 * (equip_h(9, 0) - equip_h(10, 0)) / 9) / ((equip_h(9, 0) - equip_h(10, 0)) / 9 + heatload * Blr / Tah)
                breakbalance_h(4, 1) = heatload * Blr * (1 - (breakbalance_h(4, 0) / Tah))
                If breakbalance_h(4, 1) <= 0 Then
                    breakbalance_h(4, 1) = 0
                End If
                breakbalance_h(4, 2) = equip_h(10, 0) + ((equip_h(9, 0) - equip_h(10, 0)) / 9) * (breakbalance_h(4, 0) + 7)
                breakbalance_h(4, 3) = equip_h(10, 1) + ((equip_h(9, 1) - equip_h(10, 1)) / 9) * (breakbalance_h(4, 0) + 7)
                breakbalance_h(4, 4) = breakbalance_h(4, 2) / breakbalance_h(4, 3)

                ' Row 5 is the balance with the rated 14-degree line from -7 to 7, and row 6 below
                ' is the balance with the half 14-degree line. Their ratios bound the segments
                ' used at 5.5 and above and at or below -7.
                breakbalance_h(5, 0) = (heatload * Blr - equip_h(3, 0) - 7 * (equip_h(0, 0) - equip_h(3, 0)) / 14) / ((equip_h(0, 0) - equip_h(3, 0)) / 14 + heatload * Blr / Tah)
                breakbalance_h(5, 1) = heatload * Blr * (1 - (breakbalance_h(5, 0) / Tah))
                If breakbalance_h(5, 1) <= 0 Then
                    breakbalance_h(5, 1) = 0
                End If
                breakbalance_h(5, 2) = equip_h(3, 0) + (equip_h(0, 0) - equip_h(3, 0)) * (breakbalance_h(5, 0) + 7) / 14
                breakbalance_h(5, 3) = equip_h(3, 1) + (equip_h(0, 1) - equip_h(3, 1)) * (breakbalance_h(5, 0) + 7) / 14
                breakbalance_h(5, 4) = breakbalance_h(5, 2) / breakbalance_h(5, 3)


                breakbalance_h(6, 0) = (heatload * Blr - equip_h(7, 0) - 7 * (equip_h(4, 0) - equip_h(7, 0)) / 14) / ((equip_h(4, 0) - equip_h(7, 0)) / 14 + heatload * Blr / Tah)
                breakbalance_h(6, 1) = heatload * Blr * (1 - (breakbalance_h(6, 0) / Tah))
                If breakbalance_h(6, 1) <= 0 Then
                    breakbalance_h(6, 1) = 0
                End If
                breakbalance_h(6, 2) = equip_h(7, 0) + (equip_h(4, 0) - equip_h(7, 0)) * (breakbalance_h(6, 0) + 7) / 14
                breakbalance_h(6, 3) = equip_h(7, 1) + (equip_h(4, 1) - equip_h(7, 1)) * (breakbalance_h(6, 0) + 7) / 14
                breakbalance_h(6, 4) = breakbalance_h(6, 2) / breakbalance_h(6, 3)

                ' Row 7 closes the upper segment at Tah. Its load is set to zero directly because
                ' the formula gives zero there.
                breakbalance_h(7, 0) = Tah
                breakbalance_h(7, 1) = 0
                breakbalance_h(7, 2) = equip_h(7, 0) + (equip_h(4, 0) - equip_h(7, 0)) * (breakbalance_h(7, 0) + 7) / 14
                breakbalance_h(7, 3) = equip_h(7, 1) + (equip_h(4, 1) - equip_h(7, 1)) * (breakbalance_h(7, 0) + 7) / 14
                breakbalance_h(7, 4) = breakbalance_h(7, 2) / breakbalance_h(7, 3)

                For nn = 0 To 11
                    For i = 0 To maxtemp_h - mintemp_h
                        month_h(i, 0) = mintemp_h + i
                        If month_h(i, 0) <= maxtemp_h Then
                            month_h(i, 1) = temparray_hmonth(nn, i)
                            If month_h(i, 1) > 0 Then
                                month_h(i, 2) = heatload * Blr * (1 - (month_h(i, 0) / Tah))
                                If month_h(i, 2) <= 0 Then
                                    month_h(i, 2) = 0
                                End If

                                ' Half capacity on the 14-degree line between equip_h(7,0) at -7
                                ' and equip_h(4,0) at 7.
                                month_h(i, 3) = equip_h(7, 0) + (equip_h(4, 0) - equip_h(7, 0)) * (month_h(i, 0) + 7) / 14
                                '2. 不该图框中的制热量
                                month_h(i, 4) = equip_h(3, 0) + (equip_h(0, 0) - equip_h(3, 0)) * (month_h(i, 0) + 7) / 14
                                '3. 该图框对应的制热量
                                Select Case month_h(i, 0)
                                    ' Select Case takes the first match. At -7, column 5 therefore
                                    ' comes from the low line, and at exactly 5.5 it comes from
                                    ' the half 9-degree line, not the low line.
                                    Case Is <= -7
                                        month_h(i, 5) = equip_h(10, 0) + (equip_h(9, 0) - equip_h(10, 0)) * (month_h(i, 0) + 7) / 9
                                    Case -7 To 5.5
                                        month_h(i, 5) = equip_h(7, 0) + (equip_h(6, 0) - equip_h(7, 0)) * (month_h(i, 0) + 7) / 9
                                    Case Is >= 5.5
                                        month_h(i, 5) = equip_h(10, 0) + (equip_h(9, 0) - equip_h(10, 0)) * (month_h(i, 0) + 7) / 9
                                End Select


                                '在全部图框中根据温度所处区域确定负荷系数
                                month_h(i, 6) = month_h(i, 2) / month_h(i, 3)
                                ' Load factor against half capacity, capped at 1. A load of 2000
                                ' against 2500 gives 0.8.
                                If month_h(i, 6) >= 1 Then
                                    month_h(i, 6) = 1
                                End If


                                ' Columns 7 and 8 apply the same capped factor against the rated
                                ' 14-degree capacity and against the range-chosen capacity.
                                month_h(i, 7) = month_h(i, 2) / month_h(i, 4)
                                If month_h(i, 7) >= 1 Then
                                    month_h(i, 7) = 1
                                End If


                                month_h(i, 8) = month_h(i, 2) / month_h(i, 5)
                                If month_h(i, 8) >= 1 Then
                                    month_h(i, 8) = 1
                                End If

                                ' This is a strict comparison, so at exactly 52.5% of rated the
                                ' heating factor stays 1.
                                If equip_h(4, 0) > equip_h(0, 0) * 0.525 Then
                                    ' The part-load factor uses only the half-stage load factor in
                                    ' column 6, so 0.8 gives 0.95.
                                    If month_h(i, 6) < 1 Then
                                        month_h(i, 9) = 1 - 0.25 * (1 - month_h(i, 6))
                                    Else
                                        month_h(i, 9) = 1
                                    End If
                                Else
                                    month_h(i, 9) = 1
                                End If

                                ' The temperature band chooses the ratio and the hourly energy.
                                ' Heater bins set column 11 to full power and column 12 to the
                                ' shortfall. Every other bin divides load by an interpolated
                                ' ratio.
                                Select Case month_h(i, 0)
                                    Case Is >= 5.5
                                        ' At 5.5 and above, bins past the half 14-degree balance
                                        ' point run on the half stage with part-load loss. The
                                        ' ratio runs from breakbalance_h(6,4) to the Tah value in
                                        ' row 7.
                                        If month_h(i, 0) >= breakbalance_h(6, 0) Then
                                            month_h(i, 10) = breakbalance_h(6, 4) + (breakbalance_h(7, 4) - breakbalance_h(6, 4)) * (month_h(i, 0) - breakbalance_h(6, 0)) / (breakbalance_h(7, 0) - breakbalance_h(6, 0))
                                            month_h(i, 11) = month_h(i, 2) / month_h(i, 10) / month_h(i, 9)
                                        Else
                                            ' Below breakbalance_h(6,0) the ratio runs between the
                                            ' rated and half 14-degree balance points in rows 5
                                            ' and 6, with no part-load factor.
                                            month_h(i, 10) = breakbalance_h(5, 4) + (breakbalance_h(6, 4) - breakbalance_h(5, 4)) * (month_h(i, 0) - breakbalance_h(5, 0)) / (breakbalance_h(6, 0) - breakbalance_h(5, 0))
                                            month_h(i, 11) = month_h(i, 2) / month_h(i, 10)
                                        End If
                                    ' Bin temperatures are mintemp_h plus a whole number. With a
                                    ' whole-degree mintemp_h, every bin from -6 to 5 lands here
                                    ' and none falls in the gaps next to -7 and 5.5.
                                    Case -6.99 To 5.49
                                        ' The first set of segments is used only when the low-line
                                        ' balance point lies between -7 and the rated balance
                                        ' point. That set adds a heater range at or below
                                        ' breakbalance_h(0,0).
                                        If breakbalance_h(0, 0) >= -7 AndAlso breakbalance_h(0, 0) <= breakbalance_h(1, 0) Then
                                            ' Select Case takes the first matching Case, so a
                                            ' temperature equal to a shared boundary such as
                                            ' breakbalance_h(2,0) goes to the upper segment. A To
                                            ' range whose lower end exceeds its upper end matches
                                            ' nothing.
                                            Select Case month_h(i, 0)
                                                ' Rows 3 and 7 both sit at Tah. The divisor is
                                                ' therefore the whole span from breakbalance_h(2,0)
                                                ' to Tah, and the end value is the half 9-degree
                                                ' line's ratio there.
                                                Case breakbalance_h(2, 0) To 5.5
                                                    month_h(i, 10) = breakbalance_h(2, 4) + (breakbalance_h(3, 4) - breakbalance_h(2, 4)) * (month_h(i, 0) - breakbalance_h(2, 0)) / (breakbalance_h(7, 0) - breakbalance_h(2, 0))
                                                    ' In this top segment the half stage carries the
                                                    ' load alone, so the part-load factor in column 9
                                                    ' applies.
                                                    month_h(i, 11) = month_h(i, 2) / month_h(i, 10) / month_h(i, 9)
                                                ' Between the rated and half 9-degree balance points
                                                ' the ratio runs from row 1 to row 2.
                                                Case breakbalance_h(1, 0) To breakbalance_h(2, 0)
                                                    month_h(i, 10) = breakbalance_h(1, 4) + (breakbalance_h(2, 4) - breakbalance_h(1, 4)) * (month_h(i, 0) - breakbalance_h(1, 0)) / (breakbalance_h(2, 0) - breakbalance_h(1, 0))
                                                    month_h(i, 11) = month_h(i, 2) / month_h(i, 10)
                                                ' From the low-line balance point up to the rated
                                                ' 9-degree balance point the ratio runs from row 0
                                                ' to row 1.
                                                Case breakbalance_h(0, 0) To breakbalance_h(1, 0)
                                                    month_h(i, 10) = breakbalance_h(0, 4) + (breakbalance_h(1, 4) - breakbalance_h(0, 4)) * (month_h(i, 0) - breakbalance_h(0, 0)) / (breakbalance_h(1, 0) - breakbalance_h(0, 0))
                                                    month_h(i, 11) = month_h(i, 2) / month_h(i, 10)
                                                Case Is <= breakbalance_h(0, 0)
                                                    ' In heater bins the compressor runs at full
                                                    ' capacity, so column 11 holds full power per hour
                                                    ' rather than load over ratio. Column 12 takes the
                                                    ' shortfall against the low-line capacity.
                                                    month_h(i, 11) = equip_h(10, 1) + (equip_h(8, 1) - equip_h(10, 1)) * (month_h(i, 0) + 7) / 9
                                                    month_h(i, 12) = month_h(i, 2) - (equip_h(10, 0) + ((equip_h(8, 0) - equip_h(10, 0)) * (month_h(i, 0) + 7) / 9))
                                            End Select
                                        Else
                                            Select Case month_h(i, 0)
                                                ' Bins reaching this inner Select already lie
                                                ' between -6.99 and 5.49, so the bound 5.499 here
                                                ' and 5.5 in the first set select the same bins.
                                                Case breakbalance_h(2, 0) To 5.499
                                                    month_h(i, 10) = breakbalance_h(2, 4) + (breakbalance_h(3, 4) - breakbalance_h(2, 4)) * (month_h(i, 0) - breakbalance_h(2, 0)) / (breakbalance_h(7, 0) - breakbalance_h(2, 0))
                                                    month_h(i, 11) = month_h(i, 2) / month_h(i, 10) / month_h(i, 9)
                                                Case breakbalance_h(1, 0) To breakbalance_h(2, 0)
                                                    month_h(i, 10) = breakbalance_h(1, 4) + (breakbalance_h(2, 4) - breakbalance_h(1, 4)) * (month_h(i, 0) - breakbalance_h(1, 0)) / (breakbalance_h(2, 0) - breakbalance_h(1, 0))
                                                    month_h(i, 11) = month_h(i, 2) / month_h(i, 10)
                                                ' Without the heater range, every bin at or below
                                                ' the rated 9-degree balance point uses the ratio
                                                ' line through rows 0 and 1, extended past row 0
                                                ' where needed. Column 12 is not written, so no
                                                ' heater energy is charged.
                                                Case Is <= breakbalance_h(1, 0)
                                                    month_h(i, 10) = breakbalance_h(0, 4) + (breakbalance_h(1, 4) - breakbalance_h(0, 4)) * (month_h(i, 0) - breakbalance_h(0, 0)) / (breakbalance_h(1, 0) - breakbalance_h(0, 0))
                                                    month_h(i, 11) = month_h(i, 2) / month_h(i, 10)
                                            End Select
                                        End If
                                    Case Is <= -7
                                        ' At or below -7, the heater runs when the 9-degree line
                                        ' capacity cannot meet the load.
                                        If month_h(i, 5) <= month_h(i, 2) Then
                                            ' Compressor power is taken on the low-temperature
                                            ' line at this temperature. The capacity shortfall on
                                            ' the matching capacity line goes to the heater one to
                                            ' one.
                                            month_h(i, 11) = equip_h(10, 1) + (equip_h(9, 1) - equip_h(10, 1)) * (month_h(i, 0) + 7) / 9
                                            month_h(i, 12) = month_h(i, 2) - (equip_h(10, 0) + ((equip_h(9, 0) - equip_h(10, 0)) * (month_h(i, 0) + 7) / 9))
                                        Else
                                            Select Case month_h(i, 0)
                                                ' When the low line covers the load, the ratio comes
                                                ' from the 14-degree balance points: between rows 5
                                                ' and 6, or below row 5 between rows 4 and 5,
                                                ' extended where the bin lies outside them.
                                                Case breakbalance_h(5, 0) To breakbalance_h(6, 0)
                                                    month_h(i, 10) = breakbalance_h(5, 4) + (breakbalance_h(6, 4) - breakbalance_h(5, 4)) * (month_h(i, 0) - breakbalance_h(5, 0)) / (breakbalance_h(6, 0) - breakbalance_h(5, 0))
                                                    month_h(i, 11) = month_h(i, 2) / month_h(i, 10)
                                                Case Is < breakbalance_h(5, 0)
                                                    month_h(i, 10) = breakbalance_h(4, 4) + (breakbalance_h(5, 4) - breakbalance_h(4, 4)) * (month_h(i, 0) - breakbalance_h(4, 0)) / (breakbalance_h(5, 0) - breakbalance_h(4, 0))
                                                    month_h(i, 11) = month_h(i, 2) / month_h(i, 10)
                                            End Select
                                        End If
                                End Select


                                ' Column 13 is the bin's compressor energy and is summed into
                                ' totalAircon. It reaches monthdata only inside column 4's sum.
                                month_h(i, 13) = month_h(i, 11) * month_h(i, 1)
                                totalAircon += month_h(i, 13)
                                ' Every value for a bin depends only on its temperature and the
                                ' rated inputs, so the same bin index takes the same branch in
                                ' every month. month_h(i,12) therefore stays at the zero left by
                                ' ReDim unless this bin goes through a heater branch.
                                month_h(i, 14) = month_h(i, 12) * month_h(i, 1)
                                totalHeater += month_h(i, 14)
                                monthdata(nn, 5) += month_h(i, 14)
                                month_h(i, 15) = month_h(i, 13) + month_h(i, 14)
                                totalHSTE += month_h(i, 15)
                                monthdata(nn, 4) += month_h(i, 15)
                                ' Unlike the cooling totals, the heating load is summed without a
                                ' cap at capacity. The part above capacity is what the heater
                                ' branches charge to column 5.
                                month_h(i, 16) = month_h(i, 2) * month_h(i, 1)
                                totalHLoad += month_h(i, 16)
                                monthdata(nn, 3) += month_h(i, 16)

                            End If
                        End If

                    Next
                Next


            Case 3, 4
                ' Types 3 and 4 share all code. The flags only choose how energy between the two
                ' balance points is found. Type 3 divides the load by one interpolated ratio. Type
                ' 4 splits the load between half and rated operation.
                If comp_type = 3 Then
                    ' abilitytype_a and abilitytype_b are shared members, not locals, so they keep
                    ' these values after the call returns.
                    abilitytype_a = True
                    abilitytype_b = False
                Else
                    abilitytype_a = False
                    abilitytype_b = True
                End If

                ReDim equip_c(3, 1)
                ReDim breakbalance_c(3, 4)
                ' Columns: as in type 2 up to 7, then 8 and 9 stage shares, 10 half ratio line, 11
                ' rated ratio line, 12 hourly energy, 13 bin energy.
                ReDim month_c(maxtemp_c - mintemp_c, 13)
                totalCSTE = 0
                totalCLoad = 0
                equip_c(0, 0) = coolratedability
                equip_c(0, 1) = coolratedpower
                equip_c(1, 0) = coolhalfability
                equip_c(1, 1) = coolhalfpower
                If multitype = False Then
                    equip_c(2, 0) = equip_c(0, 0) * 1.077
                    equip_c(2, 1) = equip_c(0, 1) * 0.914
                    equip_c(3, 0) = equip_c(1, 0) * 1.077
                    equip_c(3, 1) = equip_c(1, 1) * 0.914
                Else
                    equip_c(2, 0) = equip_c(0, 0) * 1.015
                    equip_c(2, 1) = equip_c(0, 1) * 0.94
                    equip_c(3, 0) = equip_c(1, 0) * 1.015
                    equip_c(3, 1) = equip_c(1, 1) * 0.94
                End If
                '平衡点
                breakbalance_c(0, 0) = Tac
                ' Half-capacity balance point, the same equation as in type 2.
                breakbalance_c(1, 0) = (equip_c(1, 0) + Tac * heatload / (35 - Tac) + 35 * (equip_c(3, 0) - equip_c(1, 0)) / 6) / (heatload / (35 - Tac) + (equip_c(3, 0) - equip_c(1, 0)) / 6)
                ' Rows 1 and 2 share the half-capacity balance temperature. Row 2 evaluates the
                ' rated line there, so the mixed range starts from both ratios at the same point.
                breakbalance_c(2, 0) = breakbalance_c(1, 0)
                ' Row 3 holds the rated balance point, the upper end of the mixed range.
                breakbalance_c(3, 0) = (equip_c(0, 0) + Tac * heatload / (35 - Tac) + 35 * (equip_c(2, 0) - equip_c(0, 0)) / 6) / (heatload / (35 - Tac) + (equip_c(2, 0) - equip_c(0, 0)) / 6)
                breakbalance_c(0, 1) = heatload * (breakbalance_c(0, 0) - Tac) / (35 - Tac)
                breakbalance_c(1, 1) = heatload * (breakbalance_c(1, 0) - Tac) / (35 - Tac)
                breakbalance_c(2, 1) = heatload * (breakbalance_c(2, 0) - Tac) / (35 - Tac)
                ' Rows 0 and 1 take column 2 from the half line and rows 2 and 3 from the rated
                ' line. Column 4 therefore gives two ratio segments: the half stage from Tac to
                ' the half balance point, and the rated stage from there to the rated balance
                ' point.
                breakbalance_c(0, 2) = equip_c(1, 0) + (equip_c(3, 0) - equip_c(1, 0)) * (35 - breakbalance_c(0, 0)) / 6
                breakbalance_c(1, 2) = equip_c(1, 0) + (equip_c(3, 0) - equip_c(1, 0)) * (35 - breakbalance_c(1, 0)) / 6
                breakbalance_c(2, 2) = equip_c(0, 0) + (equip_c(2, 0) - equip_c(0, 0)) * (35 - breakbalance_c(2, 0)) / 6
                breakbalance_c(3, 2) = equip_c(0, 0) + (equip_c(2, 0) - equip_c(0, 0)) * (35 - breakbalance_c(3, 0)) / 6

                breakbalance_c(0, 3) = equip_c(1, 1) + (equip_c(3, 1) - equip_c(1, 1)) * (35 - breakbalance_c(0, 0)) / 6
                breakbalance_c(1, 3) = equip_c(1, 1) + (equip_c(3, 1) - equip_c(1, 1)) * (35 - breakbalance_c(1, 0)) / 6
                breakbalance_c(2, 3) = equip_c(0, 1) + (equip_c(2, 1) - equip_c(0, 1)) * (35 - breakbalance_c(2, 0)) / 6
                breakbalance_c(3, 3) = equip_c(0, 1) + (equip_c(2, 1) - equip_c(0, 1)) * (35 - breakbalance_c(3, 0)) / 6
                breakbalance_c(0, 4) = breakbalance_c(0, 2) / breakbalance_c(0, 3)
                breakbalance_c(1, 4) = breakbalance_c(1, 2) / breakbalance_c(1, 3)
                breakbalance_c(2, 4) = breakbalance_c(2, 2) / breakbalance_c(2, 3)
                breakbalance_c(3, 4) = breakbalance_c(3, 2) / breakbalance_c(3, 3)
                '制冷运行小时数
                For od = 0 To 11
                    For i = 0 To maxtemp_c - mintemp_c
                        month_c(i, 0) = mintemp_c + i
                        If month_c(i, 0) >= mintemp_c Then
                            month_c(i, 1) = temparray_cmonth(od, i)
                            If month_c(i, 1) > 0 Then

                                If month_c(i, 0) - Tac >= 0 Then
                                    month_c(i, 2) = heatload * (month_c(i, 0) - Tac) / (35 - Tac)
                                Else
                                    month_c(i, 2) = 0
                                End If

                                month_c(i, 3) = equip_c(1, 0) + (equip_c(3, 0) - equip_c(1, 0)) * (35 - month_c(i, 0)) / 6
                                month_c(i, 4) = equip_c(0, 0) + (equip_c(2, 0) - equip_c(0, 0)) * (35 - month_c(i, 0)) / 6

                                If month_c(i, 2) >= month_c(i, 3) AndAlso month_c(i, 0) <= breakbalance_c(1, 0) Then
                                    month_c(i, 5) = 1
                                ElseIf month_c(i, 2) < month_c(i, 3) AndAlso month_c(i, 0) <= breakbalance_c(1, 0) Then
                                    month_c(i, 5) = month_c(i, 2) / month_c(i, 3)
                                End If
                                '节流耗功率附加系数
                                month_c(i, 7) = 1 - 0.25 * (1 - month_c(i, 5))
                                ' Columns 8 and 9 split the time between stages in the mixed
                                ' range. With half 2100, rated 4200 and a load of 3150, each is
                                ' 0.5. They are written only from the half balance point up to 35
                                ' and read only by type 4.
                                If month_c(i, 0) >= breakbalance_c(1, 0) AndAlso month_c(i, 0) <= 35 Then
                                    '负荷比系数
                                    month_c(i, 8) = (month_c(i, 4) - month_c(i, 2)) / (month_c(i, 4) - month_c(i, 3))
                                    month_c(i, 9) = (month_c(i, 2) - month_c(i, 3)) / (month_c(i, 4) - month_c(i, 3))
                                End If

                                ' Column 10 follows the half-stage ratio line through rows 0 and
                                ' 1. It is extended past the half balance point, where type 4
                                ' reads it in the mixed range.
                                month_c(i, 10) = breakbalance_c(0, 4) + (breakbalance_c(1, 4) - breakbalance_c(0, 4)) * (month_c(i, 0) - Tac) / (breakbalance_c(1, 0) - Tac)
                                '能效值
                                month_c(i, 11) = breakbalance_c(2, 4) + (breakbalance_c(3, 4) - breakbalance_c(2, 4)) * (month_c(i, 0) - breakbalance_c(1, 0)) / (breakbalance_c(3, 0) - breakbalance_c(1, 0))
                                If month_c(i, 0) <= breakbalance_c(1, 0) Then
                                    ' At or below the half balance point only the half stage runs,
                                    ' with part-load loss. A load of 1500, ratio 3.4 and factor
                                    ' 0.9 give about 490 per hour.
                                    month_c(i, 12) = month_c(i, 2) / month_c(i, 10) / month_c(i, 7)
                                ElseIf month_c(i, 0) > breakbalance_c(1, 0) AndAlso month_c(i, 0) < breakbalance_c(3, 0) Then
                                    ' With shares of 0.5 and 0.5, a load of 3150 and ratios 3.4
                                    ' and 3.0, type 4 gives 463.2 + 525 = 988.2 per hour.
                                    If abilitytype_a = True Then
                                        ' Type 3 divides the whole load by the rated-segment
                                        ' ratio. A load of 3150 at ratio 3.1 gives about 1016 per
                                        ' hour.
                                        month_c(i, 12) = month_c(i, 2) / month_c(i, 11)
                                    ElseIf abilitytype_b = True Then
                                        ' Type 4 charges each share of the load at its own stage's
                                        ' ratio, then adds the two.
                                        month_c(i, 12) = month_c(i, 8) * month_c(i, 2) / month_c(i, 10) + (month_c(i, 9) * month_c(i, 2)) / month_c(i, 11)
                                    End If
                                ElseIf month_c(i, 0) >= breakbalance_c(3, 0) Then
                                    ' Above the rated balance point, hourly energy is the
                                    ' rated-line power.
                                    month_c(i, 12) = equip_c(0, 1) + (equip_c(2, 1) - equip_c(0, 1)) * (35 - month_c(i, 0)) / 6
                                End If

                                ' Energy is added before load here, the reverse of type 2. The two
                                ' sums are independent, so the order changes neither total.
                                month_c(i, 13) = month_c(i, 1) * month_c(i, 12)
                                totalCSTE += month_c(i, 13)
                                monthdata(od, 1) += month_c(i, 13)


                                ' Delivered cooling load is again capped at the rated-line
                                ' capacity.
                                If month_c(i, 2) > month_c(i, 4) Then
                                    totalCLoad += month_c(i, 4) * month_c(i, 1)
                                    monthdata(od, 0) += (month_c(i, 4) * month_c(i, 1))
                                Else
                                    totalCLoad += month_c(i, 2) * month_c(i, 1)
                                    monthdata(od, 0) += (month_c(i, 2) * month_c(i, 1))
                                End If
                            End If
                        End If
                    Next
                Next


                '各月制热数据
                ReDim equip_h(8, 3)
                ' Columns: 0 temperature, 1 hours, 2 load, 3 to 7 capacities on the half and rated
                ' lines, 8 load factor, 9 part-load factor, 10 and 11 stage shares, 12 to 15
                ' ratios, 16 hourly compressor energy, 17 compressor energy, 18 heater output, 19
                ' heater energy, 20 total, 21 load × hours.
                ReDim month_h(maxtemp_h - mintemp_h, 21)
                ' breakbalance_h has its own row meanings here, set below. Row 2 holds rated-line
                ' values at row 1's temperature.
                ReDim breakbalance_h(5, 4)
                totalHSTE = 0
                totalHeater = 0
                totalAircon = 0
                totalHLoad = 0

                ' Row 0 is the rated point at 7 and row 1 the half stage at 7. Rows 3 and 4 are
                ' their -7 ends, at 0.64 of capacity and 0.82 of power.
                equip_h(0, 0) = heatratedability
                equip_h(0, 1) = heatratedpower
                ' Column 2 of equip_h is capacity divided by power for that row. Zero power gives
                ' Infinity, not an exception.
                equip_h(0, 2) = equip_h(0, 0) / equip_h(0, 1)

                equip_h(1, 0) = heathalfability
                equip_h(1, 1) = heathalfpower

                ' Row 2 is the low-temperature rating, the 2-degree end of the rated line that
                ' column 7 and the heater-range power follow.
                equip_h(2, 0) = heatlowratedability
                equip_h(2, 1) = heatlowratedpower
                equip_h(2, 2) = equip_h(2, 0) / equip_h(2, 1)

                equip_h(3, 0) = equip_h(0, 0) * 0.64
                equip_h(3, 1) = equip_h(0, 1) * 0.82
                equip_h(3, 2) = equip_h(3, 0) / equip_h(3, 1)

                equip_h(4, 0) = equip_h(1, 0) * 0.64
                equip_h(4, 1) = equip_h(1, 1) * 0.82
                equip_h(4, 2) = equip_h(4, 0) / equip_h(4, 1)

                ' Row 5 is the 2-degree end of the rated 9-degree line that gives
                ' breakbalance_h(0,0) and ratio column 14.
                equip_h(5, 0) = equip_h(0, 0) * 0.871 / 1.12
                equip_h(5, 1) = equip_h(0, 1) * 0.936 / 1.06
                equip_h(5, 2) = equip_h(5, 0) / equip_h(5, 1)

                ' Row 6 is the half-stage 2-degree point whose ratio bounds column 13 below 5.5.
                ' Its power is the half 14-degree line at 2, losing 5/14 of the 0.18 drop.
                equip_h(6, 0) = equip_h(1, 0) * 0.871

                equip_h(6, 1) = ((equip_h(1, 1) * 0.18) / 14) * -5 + equip_h(1, 1)
                equip_h(6, 2) = equip_h(6, 0) / equip_h(6, 1)

                ' Row 7 is row 6 divided by 1.12 and 1.06, the 2-degree end of the half 9-degree
                ' line behind column 4 and breakbalance_h(3,0).
                equip_h(7, 0) = equip_h(6, 0) / 1.12
                equip_h(7, 1) = equip_h(6, 1) / 1.06
                equip_h(7, 2) = equip_h(7, 0) / equip_h(7, 1)

                ' Row 8 is rated scaled by 0.871 and 0.936. It is the 2-degree end of the rated
                ' line used for column 15 below 5.5, for breakbalance_h(5,0), and for heater-range
                ' power at or below -7.
                equip_h(8, 0) = equip_h(0, 0) * 0.871
                equip_h(8, 1) = equip_h(0, 1) * 0.936
                equip_h(8, 2) = equip_h(8, 0) / equip_h(8, 1)

                ' Balance point with the rated line from equip_h(3,0) at -7 to equip_h(5,0) at 2.
                breakbalance_h(0, 0) = (heatload * Blr - equip_h(3, 0) - 7 * (equip_h(5, 0) - equip_h(3, 0)) / 9) / ((equip_h(5, 0) - equip_h(3, 0)) / 9 + heatload * Blr / Tah)

                ' Row 1 is the balance with the half 14-degree line through rows 4 and 1. Row 2
                ' evaluates the rated 14-degree line at the same temperature, so the mixed range
                ' starts from both stages' ratios at one point.
                breakbalance_h(1, 0) = (heatload * Blr - equip_h(4, 0) - 7 * (equip_h(1, 0) - equip_h(4, 0)) / 14) / ((equip_h(1, 0) - equip_h(4, 0)) / 14 + heatload * Blr / Tah)
                breakbalance_h(1, 2) = equip_h(4, 0) + (equip_h(1, 0) - equip_h(4, 0)) * (breakbalance_h(1, 0) + 7) / 14
                breakbalance_h(1, 3) = equip_h(4, 1) + (equip_h(1, 1) - equip_h(4, 1)) * (breakbalance_h(1, 0) + 7) / 14
                breakbalance_h(1, 4) = breakbalance_h(1, 2) / breakbalance_h(1, 3)
                breakbalance_h(2, 2) = equip_h(3, 0) + (equip_h(0, 0) - equip_h(3, 0)) * (breakbalance_h(1, 0) + 7) / 14
                breakbalance_h(2, 3) = equip_h(3, 1) + (equip_h(0, 1) - equip_h(3, 1)) * (breakbalance_h(1, 0) + 7) / 14
                breakbalance_h(2, 4) = breakbalance_h(2, 2) / breakbalance_h(2, 3)

                ' Row 3 is the balance with the half 9-degree line, the lower end of the
                ' half-alone range below 5.5. Row 4 is the Tah end of the half 14-degree line.
                breakbalance_h(3, 0) = (heatload * Blr - equip_h(4, 0) - 7 * (equip_h(7, 0) - equip_h(4, 0)) / 9) / ((equip_h(7, 0) - equip_h(4, 0)) / 9 + heatload * Blr / Tah)
                breakbalance_h(4, 0) = Tah
                breakbalance_h(4, 2) = equip_h(4, 0) + (equip_h(1, 0) - equip_h(4, 0)) * (breakbalance_h(4, 0) + 7) / 14
                breakbalance_h(4, 3) = equip_h(4, 1) + (equip_h(1, 1) - equip_h(4, 1)) * (breakbalance_h(4, 0) + 7) / 14
                breakbalance_h(4, 4) = breakbalance_h(4, 2) / breakbalance_h(4, 3)
                ' Row 5 is the balance with the rated line toward row 8. At or below -7 it
                ' separates heater bins from mixed bins.
                breakbalance_h(5, 0) = (heatload * Blr - equip_h(3, 0) - 7 * (equip_h(8, 0) - equip_h(3, 0)) / 9) / ((equip_h(8, 0) - equip_h(3, 0)) / 9 + heatload * Blr / Tah)


                For nn = 0 To 11
                    For i = 0 To maxtemp_h - mintemp_h
                        month_h(i, 0) = mintemp_h + i
                        If month_h(i, 0) <= maxtemp_h Then
                            month_h(i, 1) = temparray_hmonth(nn, i)
                            If month_h(i, 1) > 0 Then
                                month_h(i, 2) = heatload * Blr * (1 - (month_h(i, 0) / Tah))
                                If month_h(i, 2) <= 0 Then
                                    month_h(i, 2) = 0
                                End If

                                ' Columns 3 and 4 are half capacity on the 14-degree and 9-degree
                                ' lines. Column 5 is rated capacity on the 14-degree line, and
                                ' column 7 is rated capacity on the line toward the
                                ' low-temperature rating.
                                month_h(i, 3) = equip_h(4, 0) + (equip_h(1, 0) - equip_h(4, 0)) * (month_h(i, 0) + 7) / 14
                                month_h(i, 4) = equip_h(4, 0) + (equip_h(7, 0) - equip_h(4, 0)) * (month_h(i, 0) + 7) / 9
                                month_h(i, 5) = equip_h(3, 0) + (equip_h(0, 0) - equip_h(3, 0)) * (month_h(i, 0) + 7) / 14

                                month_h(i, 6) = equip_h(3, 0) + (equip_h(5, 0) / 1.12 - equip_h(3, 0)) * (month_h(i, 0) + 7) / 9
                                month_h(i, 7) = equip_h(3, 0) + (equip_h(2, 0) - equip_h(3, 0)) * (month_h(i, 0) + 7) / 9

                                ' The half 14-degree line sets the load factor at 5.5 and above,
                                ' and the half 9-degree line below. Either way it is capped at 1.
                                If month_h(i, 0) >= 5.5 Then
                                    month_h(i, 8) = month_h(i, 2) / month_h(i, 3)
                                    If month_h(i, 8) >= 1 Then
                                        month_h(i, 8) = 1
                                    End If
                                Else
                                    month_h(i, 8) = month_h(i, 2) / month_h(i, 4)
                                    If month_h(i, 8) >= 1 Then
                                        month_h(i, 8) = 1
                                    End If
                                End If

                                ' The part-load factor is used only in the half-alone ranges. A
                                ' load factor of 0.6 gives 0.9.
                                month_h(i, 9) = 1 - 0.25 * (1 - month_h(i, 8))
                                If month_h(i, 0) >= 5.5 Then
                                    ' Share of time at half capacity, taken from the gap between
                                    ' rated capacity and load; column 11 is the rated share. At
                                    ' 5.5 and above the 14-degree lines are used; below 5.5 the
                                    ' 9-degree ones.
                                    month_h(i, 10) = (month_h(i, 5) - month_h(i, 2)) / (month_h(i, 5) - month_h(i, 3))
                                Else
                                    month_h(i, 10) = (month_h(i, 7) - month_h(i, 2)) / (month_h(i, 7) - month_h(i, 4))
                                End If

                                ' Column 11 is the rated share. With rated capacity 4000, half
                                ' capacity 2000 and a load of 3000, the shares are 0.5 and 0.5.
                                month_h(i, 11) = 1 - month_h(i, 10)

                                ' Column 12 is the half-stage ratio on the 9-degree line, used for
                                ' the half-alone and mixed ranges between -7 and 5.5.
                                month_h(i, 12) = equip_h(4, 2) + (equip_h(7, 2) - equip_h(4, 2)) * (month_h(i, 0) + 7) / 9
                                ' At 5.5 and above, column 13 runs from the half ratio at
                                ' breakbalance_h(1,0) to its Tah value. Below 5.5 it runs on a
                                ' 9-degree line from row 4's ratio toward row 6's.
                                If month_h(i, 0) >= 5.5 Then
                                    month_h(i, 13) = breakbalance_h(1, 4) + (breakbalance_h(4, 4) - breakbalance_h(1, 4)) * (month_h(i, 0) - breakbalance_h(1, 0)) / (breakbalance_h(4, 0) - breakbalance_h(1, 0))
                                Else
                                    month_h(i, 13) = equip_h(4, 2) + (equip_h(6, 2) - equip_h(4, 2)) * (month_h(i, 0) + 7) / 9
                                End If
                                ' Column 14 is the rated ratio on the 9-degree line toward row 5,
                                ' used by the mixed range between -7 and 5.5.
                                month_h(i, 14) = equip_h(3, 2) + (equip_h(5, 2) - equip_h(3, 2)) * (month_h(i, 0) + 7) / 9

                                If month_h(i, 0) >= 5.5 Then
                                    ' Rated ratio interpolated from its value at
                                    ' breakbalance_h(1,0) to the rated ratio at 7.
                                    month_h(i, 15) = breakbalance_h(2, 4) + (equip_h(0, 2) - breakbalance_h(2, 4)) * (month_h(i, 0) - breakbalance_h(1, 0)) / (7 - breakbalance_h(1, 0))
                                Else
                                    ' Below 5.5, column 15 is the rated ratio on the line toward
                                    ' row 8, which the bins at or below -7 read.
                                    month_h(i, 15) = equip_h(3, 2) + (equip_h(8, 2) - equip_h(3, 2)) * (month_h(i, 0) + 7) / 9
                                End If

                                ' As in type 2, the outer Select picks the temperature band, and
                                ' the inner tests pick half-alone, mixed or heater operation from
                                ' the balance points.
                                Select Case month_h(i, 0)
                                    Case Is >= 5.5
                                        If month_h(i, 0) >= breakbalance_h(1, 0) Then
                                            ' Above the half balance point the half-capacity stage
                                            ' alone carries the load, with part-load degradation.
                                            month_h(i, 16) = month_h(i, 2) / month_h(i, 13) / month_h(i, 9)
                                        ElseIf breakbalance_h(1, 0) >= 5.5 AndAlso breakbalance_h(1, 0) >= month_h(i, 0) Then
                                            If abilitytype_a = True Then
                                                month_h(i, 16) = month_h(i, 2) / month_h(i, 15)
                                            ElseIf abilitytype_b = True Then
                                                month_h(i, 16) = month_h(i, 10) * month_h(i, 2) / month_h(i, 13) + month_h(i, 11) * month_h(i, 2) / month_h(i, 15)
                                            End If
                                        End If
                                    Case -6.99 To 5.49
                                        Select Case month_h(i, 0)
                                            ' Between -7 and 5.5, bins from the half 9-degree
                                            ' balance point upward run on the half stage alone,
                                            ' using ratio column 12 and the part-load factor.
                                            Case breakbalance_h(3, 0) To 5.5
                                                month_h(i, 16) = month_h(i, 2) / month_h(i, 12) / month_h(i, 9)
                                            ' Between the rated and half 9-degree balance points
                                            ' both stages share the load, as in cooling.
                                            Case breakbalance_h(0, 0) To breakbalance_h(3, 0)
                                                If abilitytype_a = True Then
                                                    month_h(i, 16) = month_h(i, 2) / month_h(i, 14)
                                                ElseIf abilitytype_b = True Then
                                                    month_h(i, 16) = month_h(i, 10) * month_h(i, 2) / month_h(i, 12) + month_h(i, 11) * month_h(i, 2) / month_h(i, 14)
                                                End If

                                            Case Is <= breakbalance_h(0, 0)
                                                month_h(i, 16) = equip_h(3, 1) + (equip_h(2, 1) - equip_h(3, 1)) * (month_h(i, 0) + 7) / 9
                                                ' The heater covers the load above the rated line
                                                ' toward the low-temperature rating at 2. The
                                                ' compressor draws full power on that line.
                                                month_h(i, 18) = month_h(i, 2) - (month_h(i, 7))
                                        End Select
                                    Case Is <= -7
                                        ' If the half balance point lies at or below -7, bins from
                                        ' it upward run on the half stage alone.
                                        If breakbalance_h(1, 0) <= -7 Then
                                            If month_h(i, 0) >= breakbalance_h(1, 0) Then
                                                month_h(i, 16) = month_h(i, 2) / month_h(i, 13) / month_h(i, 9)
                                            End If

                                        End If
                                        If month_h(i, 0) < breakbalance_h(1, 0) Then
                                            ' The mixed range at or below -7 applies only when
                                            ' breakbalance_h(5,0) is at or below
                                            ' breakbalance_h(1,0), and then only to bins between
                                            ' the two.
                                            If breakbalance_h(5, 0) <= breakbalance_h(1, 0) Then
                                                If month_h(i, 0) >= breakbalance_h(5, 0) AndAlso month_h(i, 0) < breakbalance_h(1, 0) Then
                                                    If abilitytype_a = True Then
                                                        month_h(i, 16) = month_h(i, 2) / month_h(i, 15)
                                                    ElseIf abilitytype_b = True Then
                                                        month_h(i, 16) = month_h(i, 10) * month_h(i, 2) / month_h(i, 13) + month_h(i, 11) * month_h(i, 2) / month_h(i, 15)
                                                    End If
                                                End If
                                            End If
                                        End If

                                        ' These three If blocks are not exclusive and run in
                                        ' order. Whenever t is at or below breakbalance_h(5,0),
                                        ' this last block overwrites any month_h(i,16) set above,
                                        ' so moving it earlier changes the result for the coldest
                                        ' bins.
                                        If breakbalance_h(5, 0) >= month_h(i, 0) Then
                                            ' The heater runs when the rated 14-degree capacity
                                            ' cannot meet the load. Compressor power then comes
                                            ' from the line toward row 8, and the heater covers
                                            ' load minus column 5. Otherwise the load is divided
                                            ' by the rated ratio.
                                            If month_h(i, 5) <= month_h(i, 2) Then
                                                month_h(i, 16) = equip_h(3, 1) + (equip_h(8, 1) - equip_h(3, 1)) * (month_h(i, 0) + 7) / 9
                                                month_h(i, 18) = month_h(i, 2) - month_h(i, 5)
                                            Else
                                                month_h(i, 16) = month_h(i, 2) / month_h(i, 15)
                                            End If
                                        End If
                                End Select

                                ' Compressor energy goes only to totalAircon. Column 18 is written
                                ' only in heater branches, and each bin index takes the same
                                ' branch every month, so other bins add the zero left by ReDim.
                                month_h(i, 17) = month_h(i, 16) * month_h(i, 1)
                                totalAircon += month_h(i, 17)
                                month_h(i, 19) = month_h(i, 18) * month_h(i, 1)
                                totalHeater += month_h(i, 19)
                                monthdata(nn, 5) += month_h(i, 19)
                                month_h(i, 20) = month_h(i, 17) + month_h(i, 19)
                                totalHSTE += month_h(i, 20)
                                monthdata(nn, 4) += month_h(i, 20)
                                ' Heating load is summed without a cap, as in type 2.
                                month_h(i, 21) = month_h(i, 2) * month_h(i, 1)
                                totalHLoad += month_h(i, 21)
                                monthdata(nn, 3) += month_h(i, 21)
                            End If
                        End If
                    Next
                Next
            ' Unknown types return 1 after monthdata has been cleared. The totals keep their
            ' earlier values.
            Case Else
                Return 1
        End Select

        ' Reached by types 1 to 4 after both passes.
        Return 0
    End Function
    ''' <summary>
    ''' Cooling-only variant. Load follows a line set by Tfl and Rtio instead of Tac. Load is held
    ''' flat below Tfl, and capacity and power are held flat below Tfca. Returns 0, 1 for an unknown
    ''' type, or -1 when the balance point falls below Tfl. Only monthdata columns 0 and 1 receive
    ''' values.
    ''' </summary>
    Public Function jra4048_cool(ByVal comp_type As Integer) As Integer

        ' Like jra4048, this clears monthdata first, so heating columns left by an earlier jra4048
        ' call are cleared too.
        ReDim monthdata(11, 6)
        Dim i, k, od As Integer
        Dim month_c(maxtemp_c - mintemp_c, 7) As Single
        ' equip_c_find and breakbalance_c_find play the roles of equip_c and breakbalance_c in
        ' jra4048 and are resized in each case.
        Dim equip_c_find(1, 1) As Single
        Dim breakbalance_c_find(1, 3) As Single
        ' Types 1 to 4 follow jra4048's cooling passes, with the Rtio load line and the Tfca hold
        ' substituted.
        Select Case comp_type
            Case 1
                ReDim equip_c_find(1, 1)
                ReDim breakbalance_c_find(2, 3)
                ReDim month_c(maxtemp_c - mintemp_c, 7)
                ' All six totals are reset, including the heating ones, so after this call the
                ' heating totals read zero.
                totalCSTE = 0
                totalCLoad = 0
                totalHSTE = 0
                totalHeater = 0
                totalAircon = 0
                totalHLoad = 0
                equip_c_find(0, 0) = coolratedability
                equip_c_find(0, 1) = coolratedpower
                If multitype = False Then
                    equip_c_find(1, 0) = equip_c_find(0, 0) * 1.077

                Else
                    equip_c_find(1, 0) = equip_c_find(0, 0) * 1.015
                End If

                If multitype = False Then
                    equip_c_find(1, 1) = equip_c_find(0, 1) * 0.914

                Else
                    equip_c_find(1, 1) = equip_c_find(0, 1) * 0.94
                End If
                '平衡点
                breakbalance_c_find(0, 0) = Tfl
                ' This simplifies to heatload × Rtio/100, the floor that the load holds below Tfl.
                breakbalance_c_find(0, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * Tfl) / (35 - Tfl)
                ' Row 2 stores capacity and power on the rated line at Tfca. The bin loop uses
                ' them in place of the line for every bin below Tfca.
                breakbalance_c_find(2, 0) = Tfca
                breakbalance_c_find(2, 2) = equip_c_find(0, 0) + (equip_c_find(1, 0) - equip_c_find(0, 0)) * (35 - Tfca) / 6
                breakbalance_c_find(2, 3) = equip_c_find(0, 1) + (equip_c_find(1, 1) - equip_c_find(0, 1)) * (35 - Tfca) / 6
                ' Solves the Rtio-based load line against the rated capacity line. Example:
                ' heatload 5000, Rtio 40, Tfl 20, capacity 4000 at 35 and 4308 at 29 give about
                ' 31.0. The solution uses the sloped capacity line, so it holds only where the
                ' crossing is at or above Tfca.
                breakbalance_c_find(1, 0) = ((equip_c_find(0, 0) - heatload * (35 * Rtio * 0.01 - Tfl) / (35 - Tfl) + 35 * (equip_c_find(1, 0) - equip_c_find(0, 0)) / 6)) * (1 / ((heatload * (1 - (Rtio * 0.01)) / (35 - Tfl)) + ((equip_c_find(1, 0) - equip_c_find(0, 0)) / 6)))
                ' Load and capacity at the balance temperature come out equal by construction.
                ' With the example numbers both are about 4204.
                breakbalance_c_find(1, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(1, 0)) / (35 - Tfl)
                breakbalance_c_find(1, 2) = equip_c_find(0, 0) + (equip_c_find(1, 0) - equip_c_find(0, 0)) * (35 - breakbalance_c_find(1, 0)) / 6
                ' The balance formula assumes the crossing lies on the sloped part of the load
                ' line. A result below Tfl means it does not, and the function returns -1 with
                ' these totals and monthdata already zeroed.
                If breakbalance_c_find(1, 0) < Tfl Then
                    Return -1
                End If


                For k = 0 To 11
                    For i = 0 To maxtemp_c - mintemp_c
                        month_c(i, 0) = mintemp_c + i
                        ' Hours for month k in this bin. Bins with no hours add nothing.
                        month_c(i, 1) = temparray_cmonth(k, i)
                        If month_c(i, 1) > 0 Then
                            If month_c(i, 0) - Tfl >= 0 Then
                                ' Load runs from heatload × Rtio/100 at Tfl up to heatload at 35,
                                ' so Rtio is a percentage. With heatload 5000, Rtio 40 and Tfl 20,
                                ' the load is 2000 at 20, 3500 at 27.5 and 5000 at 35.
                                month_c(i, 2) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * month_c(i, 0)) / (35 - Tfl)
                            Else
                                ' Below Tfl the load does not fall further; it stays at its Tfl
                                ' value.
                                month_c(i, 2) = breakbalance_c_find(0, 1)
                            End If

                            ' At or above Tfca, capacity follows the rated 35-to-29 line, and Tfca
                            ' itself lies on the line.
                            If month_c(i, 0) - Tfca >= 0 Then
                                month_c(i, 3) = equip_c_find(0, 0) + (equip_c_find(1, 0) - equip_c_find(0, 0)) * (35 - month_c(i, 0)) / 6
                            Else
                                ' Below Tfca capacity is frozen at its Tfca value instead of
                                ' following the line upward.
                                month_c(i, 3) = breakbalance_c_find(2, 2)
                            End If


                            ' Load factor capped at 1, followed by the same part-load factor as
                            ' jra4048 type 1.
                            If month_c(i, 2) >= month_c(i, 3) Then
                                month_c(i, 4) = 1
                            Else
                                month_c(i, 4) = month_c(i, 2) / month_c(i, 3)
                            End If
                            month_c(i, 5) = 1 - 0.25 * (1 - month_c(i, 4))
                            ' Delivered load is min(load, capacity) × hours. Below Tfca the
                            ' capacity is the held Tfca value.
                            If month_c(i, 2) > month_c(i, 3) Then
                                totalCLoad = totalCLoad + month_c(i, 3) * month_c(i, 1)
                                monthdata(k, 0) += (month_c(i, 3) * month_c(i, 1))
                            Else
                                totalCLoad = totalCLoad + month_c(i, 2) * month_c(i, 1)
                                monthdata(k, 0) += (month_c(i, 2) * month_c(i, 1))
                            End If

                            ' Power is held below Tfca by the same rule as capacity, so capacity
                            ' over power stays fixed there.
                            If month_c(i, 0) - Tfca >= 0 Then

                                month_c(i, 6) = equip_c_find(0, 1) + (equip_c_find(1, 1) - equip_c_find(0, 1)) * (35 - month_c(i, 0)) / 6
                            Else
                                month_c(i, 6) = breakbalance_c_find(2, 3)

                            End If
                            ' With the example's floor load of 2000 against a held capacity of
                            ' 4400, the load factor is 0.4545 and the part-load factor about
                            ' 0.864.
                            month_c(i, 7) = (month_c(i, 4) * month_c(i, 6) * month_c(i, 1)) / month_c(i, 5)
                            totalCSTE = totalCSTE + month_c(i, 7)

                            monthdata(k, 1) += month_c(i, 7)


                        End If
                    Next

                Next


            Case 2

                ReDim equip_c_find(3, 1)
                ' Rows: 0 Tfl, 1 half balance, 2 rated balance, 3 Tfca on the rated line, 4 Tfca
                ' on the half line. Columns are as in jra4048 type 2.
                ReDim breakbalance_c_find(4, 4)
                ReDim month_c(maxtemp_c - mintemp_c, 14)
                totalCSTE = 0
                totalCLoad = 0
                totalHSTE = 0
                totalHeater = 0
                totalAircon = 0
                totalHLoad = 0
                equip_c_find(0, 0) = coolratedability
                equip_c_find(0, 1) = coolratedpower
                equip_c_find(1, 0) = coolhalfability
                equip_c_find(1, 1) = coolhalfpower
                If multitype = False Then
                    equip_c_find(2, 0) = equip_c_find(0, 0) * 1.077
                    equip_c_find(2, 1) = equip_c_find(0, 1) * 0.914
                    equip_c_find(3, 0) = equip_c_find(1, 0) * 1.077
                    equip_c_find(3, 1) = equip_c_find(1, 1) * 0.914
                Else
                    equip_c_find(2, 0) = equip_c_find(0, 0) * 1.015
                    equip_c_find(2, 1) = equip_c_find(0, 1) * 0.94
                    equip_c_find(3, 0) = equip_c_find(1, 0) * 1.015
                    equip_c_find(3, 1) = equip_c_find(1, 1) * 0.94
                End If
                '平衡点
                breakbalance_c_find(0, 0) = Tfl
                ' Half balance point solved against the Rtio load line, as in type 1 of this
                ' function, but on the half 35-to-29 line.
                breakbalance_c_find(1, 0) = ((equip_c_find(1, 0) - heatload * (35 * Rtio * 0.01 - Tfl) / (35 - Tfl) + 35 * (equip_c_find(3, 0) - equip_c_find(1, 0)) / 6)) * (1 / ((heatload * (1 - (Rtio * 0.01)) / (35 - Tfl)) + ((equip_c_find(3, 0) - equip_c_find(1, 0)) / 6)))
                breakbalance_c_find(2, 0) = ((equip_c_find(0, 0) - heatload * (35 * Rtio * 0.01 - Tfl) / (35 - Tfl) + 35 * (equip_c_find(2, 0) - equip_c_find(0, 0)) / 6)) * (1 / ((heatload * (1 - (Rtio * 0.01)) / (35 - Tfl)) + ((equip_c_find(2, 0) - equip_c_find(0, 0)) / 6)))
                ' Rows 3 and 4 both sit at Tfca. Row 4 is on the half line and gives the ratio
                ' held below Tfca.
                breakbalance_c_find(3, 0) = Tfca
                breakbalance_c_find(4, 0) = Tfca
                ' Same guard for the half-capacity balance point. Types 2 to 4 return -1 when it
                ' falls below Tfl.
                If breakbalance_c_find(1, 0) < breakbalance_c_find(0, 0) Then
                    Return -1
                End If
                ' Column 1 is the load at each anchor. Row 0's value is the floor held below Tfl.
                breakbalance_c_find(0, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(0, 0)) / (35 - Tfl)
                breakbalance_c_find(1, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(1, 0)) / (35 - Tfl)
                breakbalance_c_find(2, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(2, 0)) / (35 - Tfl)
                breakbalance_c_find(3, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(3, 0)) / (35 - Tfl)
                breakbalance_c_find(0, 2) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - breakbalance_c_find(0, 0)) / 6
                breakbalance_c_find(1, 2) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - breakbalance_c_find(1, 0)) / 6
                breakbalance_c_find(2, 2) = equip_c_find(0, 0) + (equip_c_find(2, 0) - equip_c_find(0, 0)) / 6 * (35 - breakbalance_c_find(2, 0))
                breakbalance_c_find(3, 2) = equip_c_find(0, 0) + (equip_c_find(2, 0) - equip_c_find(0, 0)) / 6 * (35 - breakbalance_c_find(3, 0))
                ' Row 4's half-line capacity and power at Tfca give the ratio held below Tfca and
                ' the start of the lowest interpolation segment.
                breakbalance_c_find(4, 2) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - breakbalance_c_find(4, 0)) / 6

                breakbalance_c_find(0, 3) = equip_c_find(1, 1) + (equip_c_find(3, 1) - equip_c_find(1, 1)) * (35 - breakbalance_c_find(0, 0)) / 6
                breakbalance_c_find(1, 3) = equip_c_find(1, 1) + (equip_c_find(3, 1) - equip_c_find(1, 1)) * (35 - breakbalance_c_find(1, 0)) / 6
                breakbalance_c_find(2, 3) = equip_c_find(0, 1) + (equip_c_find(2, 1) - equip_c_find(0, 1)) * (35 - breakbalance_c_find(2, 0)) / 6
                breakbalance_c_find(3, 3) = equip_c_find(0, 1) + (equip_c_find(2, 1) - equip_c_find(0, 1)) * (35 - breakbalance_c_find(3, 0)) / 6
                breakbalance_c_find(4, 3) = equip_c_find(1, 1) + (equip_c_find(3, 1) - equip_c_find(1, 1)) * (35 - breakbalance_c_find(4, 0)) / 6
                breakbalance_c_find(0, 4) = breakbalance_c_find(0, 2) / breakbalance_c_find(0, 3)
                breakbalance_c_find(1, 4) = breakbalance_c_find(1, 2) / breakbalance_c_find(1, 3)
                breakbalance_c_find(2, 4) = breakbalance_c_find(2, 2) / breakbalance_c_find(2, 3)
                breakbalance_c_find(3, 4) = breakbalance_c_find(3, 2) / breakbalance_c_find(3, 3)
                breakbalance_c_find(4, 4) = breakbalance_c_find(4, 2) / breakbalance_c_find(4, 3)
                For od = 0 To 11
                    For i = 0 To maxtemp_c - mintemp_c
                        month_c(i, 0) = mintemp_c + i
                        month_c(i, 1) = temparray_cmonth(od, i)
                        If month_c(i, 1) > 0 Then
                            If month_c(i, 0) - Tfl >= 0 Then
                                month_c(i, 2) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * month_c(i, 0)) / (35 - Tfl)
                            Else
                                month_c(i, 2) = breakbalance_c_find(0, 1)
                            End If

                            ' Below Tfca both capacities are held at their Tfca values by
                            ' evaluating the lines at Tfca.
                            If month_c(i, 0) >= Tfca Then
                                month_c(i, 3) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - month_c(i, 0)) / 6
                                month_c(i, 4) = equip_c_find(0, 0) + (equip_c_find(2, 0) - equip_c_find(0, 0)) * (35 - month_c(i, 0)) / 6
                            Else
                                month_c(i, 3) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - Tfca) / 6
                                month_c(i, 4) = equip_c_find(0, 0) + (equip_c_find(2, 0) - equip_c_find(0, 0)) * (35 - Tfca) / 6
                            End If
                            '负荷系数
                            If month_c(i, 2) >= month_c(i, 3) AndAlso month_c(i, 0) <= breakbalance_c_find(1, 0) Then
                                month_c(i, 5) = 1
                            ElseIf month_c(i, 2) < month_c(i, 3) AndAlso month_c(i, 0) <= breakbalance_c_find(1, 0) Then
                                month_c(i, 5) = month_c(i, 2) / month_c(i, 3)
                            End If
                            '节流耗功率附加系数
                            If equip_c_find(0, 0) * 0.525 <= equip_c_find(1, 0) Then
                                month_c(i, 7) = 1 - 0.25 * (1 - month_c(i, 5))
                            Else
                                month_c(i, 7) = 1
                            End If

                            ' Powers are held below Tfca the same way as capacities.
                            If month_c(i, 0) >= Tfca Then
                                month_c(i, 8) = equip_c_find(1, 1) + (equip_c_find(3, 1) - equip_c_find(1, 1)) * (35 - month_c(i, 0)) / 6
                                month_c(i, 9) = equip_c_find(0, 1) + (equip_c_find(2, 1) - equip_c_find(0, 1)) * (35 - month_c(i, 0)) / 6
                            Else
                                month_c(i, 8) = equip_c_find(1, 1) + (equip_c_find(3, 1) - equip_c_find(1, 1)) * (35 - Tfca) / 6
                                month_c(i, 9) = equip_c_find(0, 1) + (equip_c_find(2, 1) - equip_c_find(0, 1)) * (35 - Tfca) / 6
                            End If

                            month_c(i, 10) = month_c(i, 3) / month_c(i, 8)
                            month_c(i, 11) = month_c(i, 4) / month_c(i, 9)

                            ' Below Tfca the ratio is held at the half-line value at Tfca,
                            ' matching the frozen capacity.
                            If month_c(i, 0) < Tfca Then
                                month_c(i, 12) = breakbalance_c_find(4, 4)
                            ElseIf month_c(i, 0) <= breakbalance_c_find(1, 0) AndAlso month_c(i, 0) >= breakbalance_c_find(3, 0) Then
                                month_c(i, 12) = breakbalance_c_find(4, 4) + ((breakbalance_c_find(1, 4) - breakbalance_c_find(4, 4)) * (month_c(i, 0) - Tfca) / (breakbalance_c_find(1, 0) - Tfca))
                            ElseIf month_c(i, 0) > breakbalance_c_find(1, 0) AndAlso month_c(i, 0) <= breakbalance_c_find(2, 0) Then
                                month_c(i, 12) = breakbalance_c_find(1, 4) + ((breakbalance_c_find(2, 4) - breakbalance_c_find(1, 4)) * (month_c(i, 0) - breakbalance_c_find(1, 0)) / (breakbalance_c_find(2, 0) - breakbalance_c_find(1, 0)))
                            ElseIf month_c(i, 0) > breakbalance_c_find(2, 0) Then
                                month_c(i, 12) = month_c(i, 11)

                            End If

                            ' Bins below Tfca that are also at or below the half balance point use
                            ' this lowest-range formula with the held ratio.
                            If month_c(i, 0) <= breakbalance_c_find(1, 0) Then
                                month_c(i, 13) = month_c(i, 2) / (month_c(i, 12) * month_c(i, 7))
                            ElseIf month_c(i, 0) > breakbalance_c_find(1, 0) AndAlso month_c(i, 0) <= breakbalance_c_find(2, 0) Then
                                month_c(i, 13) = month_c(i, 2) / month_c(i, 12)
                            ElseIf month_c(i, 0) > breakbalance_c_find(2, 0) Then
                                month_c(i, 13) = month_c(i, 9)
                            End If


                            ' Delivered load is capped at the rated capacity, which is itself held
                            ' below Tfca.
                            If month_c(i, 2) > month_c(i, 4) Then
                                totalCLoad = totalCLoad + month_c(i, 4) * month_c(i, 1)
                                monthdata(od, 0) += (month_c(i, 4) * month_c(i, 1))
                            Else
                                totalCLoad = totalCLoad + month_c(i, 2) * month_c(i, 1)
                                monthdata(od, 0) += (month_c(i, 2) * month_c(i, 1))
                            End If
                            month_c(i, 14) = month_c(i, 1) * month_c(i, 13)
                            totalCSTE = totalCSTE + month_c(i, 14)
                            monthdata(od, 1) += month_c(i, 14)
                        End If
                    Next
                Next

            Case 3, 4
                If comp_type = 3 Then
                    abilitytype_a = True
                    abilitytype_b = False
                Else
                    abilitytype_a = False
                    abilitytype_b = True
                End If
                ' The same flags as in jra4048 types 3 and 4 choose the mixed-range energy.
                ReDim equip_c_find(3, 1)
                ' Rows: 0 Tfl, 1 half balance, 2 rated line at the half balance temperature, 3
                ' rated balance, 4 Tfca on the rated line, 5 Tfca on the half line.
                ReDim breakbalance_c_find(5, 4)
                ReDim month_c(maxtemp_c - mintemp_c, 13)
                totalCSTE = 0
                totalCLoad = 0
                totalHSTE = 0
                totalHeater = 0
                totalAircon = 0
                totalHLoad = 0
                equip_c_find(0, 0) = coolratedability
                equip_c_find(0, 1) = coolratedpower
                equip_c_find(1, 0) = coolhalfability
                equip_c_find(1, 1) = coolhalfpower
                If multitype = False Then
                    equip_c_find(2, 0) = equip_c_find(0, 0) * 1.077
                    equip_c_find(2, 1) = equip_c_find(0, 1) * 0.914
                    equip_c_find(3, 0) = equip_c_find(1, 0) * 1.077
                    equip_c_find(3, 1) = equip_c_find(1, 1) * 0.914
                Else
                    equip_c_find(2, 0) = equip_c_find(0, 0) * 1.015
                    equip_c_find(2, 1) = equip_c_find(0, 1) * 0.94
                    equip_c_find(3, 0) = equip_c_find(1, 0) * 1.015
                    equip_c_find(3, 1) = equip_c_find(1, 1) * 0.94
                End If
                '平衡点
                breakbalance_c_find(0, 0) = Tfl
                breakbalance_c_find(1, 0) = ((equip_c_find(1, 0) - heatload * (35 * Rtio * 0.01 - Tfl) / (35 - Tfl) + 35 * (equip_c_find(3, 0) - equip_c_find(1, 0)) / 6)) * (1 / ((heatload * (1 - (Rtio * 0.01)) / (35 - Tfl)) + ((equip_c_find(3, 0) - equip_c_find(1, 0)) / 6)))
                ' Row 2 shares row 1's temperature, so the rated segment of the ratio starts at
                ' the half balance point.
                breakbalance_c_find(2, 0) = breakbalance_c_find(1, 0)
                breakbalance_c_find(3, 0) = ((equip_c_find(0, 0) - heatload * (35 * Rtio * 0.01 - Tfl) / (35 - Tfl) + 35 * (equip_c_find(2, 0) - equip_c_find(0, 0)) / 6)) * (1 / ((heatload * (1 - (Rtio * 0.01)) / (35 - Tfl)) + ((equip_c_find(2, 0) - equip_c_find(0, 0)) / 6)))
                breakbalance_c_find(4, 0) = Tfca
                breakbalance_c_find(5, 0) = Tfca
                ' Same guard as type 2: a half balance point below Tfl returns -1.
                If breakbalance_c_find(1, 0) < breakbalance_c_find(0, 0) Then
                    Return -1
                End If
                breakbalance_c_find(0, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(0, 0)) / (35 - Tfl)
                breakbalance_c_find(1, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(1, 0)) / (35 - Tfl)
                breakbalance_c_find(2, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(2, 0)) / (35 - Tfl)
                breakbalance_c_find(3, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(3, 0)) / (35 - Tfl)
                breakbalance_c_find(4, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(4, 0)) / (35 - Tfl)
                breakbalance_c_find(5, 1) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * breakbalance_c_find(5, 0)) / (35 - Tfl)
                breakbalance_c_find(0, 2) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - breakbalance_c_find(0, 0)) / 6
                breakbalance_c_find(1, 2) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - breakbalance_c_find(1, 0)) / 6
                breakbalance_c_find(2, 2) = equip_c_find(0, 0) + (equip_c_find(2, 0) - equip_c_find(0, 0)) * (35 - breakbalance_c_find(2, 0)) / 6
                breakbalance_c_find(3, 2) = equip_c_find(0, 0) + (equip_c_find(2, 0) - equip_c_find(0, 0)) * (35 - breakbalance_c_find(3, 0)) / 6
                ' Row 4 gives the rated capacity held below Tfca, and row 5 the half capacity and
                ' ratio held there.
                breakbalance_c_find(4, 2) = equip_c_find(0, 0) + (equip_c_find(2, 0) - equip_c_find(0, 0)) * (35 - breakbalance_c_find(4, 0)) / 6
                breakbalance_c_find(5, 2) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - breakbalance_c_find(5, 0)) / 6

                breakbalance_c_find(0, 3) = equip_c_find(1, 1) + (equip_c_find(3, 1) - equip_c_find(1, 1)) * (35 - breakbalance_c_find(0, 0)) / 6
                breakbalance_c_find(1, 3) = equip_c_find(1, 1) + (equip_c_find(3, 1) - equip_c_find(1, 1)) * (35 - breakbalance_c_find(1, 0)) / 6
                breakbalance_c_find(2, 3) = equip_c_find(0, 1) + (equip_c_find(2, 1) - equip_c_find(0, 1)) * (35 - breakbalance_c_find(2, 0)) / 6
                breakbalance_c_find(3, 3) = equip_c_find(0, 1) + (equip_c_find(2, 1) - equip_c_find(0, 1)) * (35 - breakbalance_c_find(3, 0)) / 6
                breakbalance_c_find(4, 3) = equip_c_find(0, 1) + (equip_c_find(2, 1) - equip_c_find(0, 1)) * (35 - breakbalance_c_find(4, 0)) / 6
                breakbalance_c_find(5, 3) = equip_c_find(1, 1) + (equip_c_find(3, 1) - equip_c_find(1, 1)) * (35 - breakbalance_c_find(5, 0)) / 6

                breakbalance_c_find(0, 4) = breakbalance_c_find(0, 2) / breakbalance_c_find(0, 3)
                breakbalance_c_find(1, 4) = breakbalance_c_find(1, 2) / breakbalance_c_find(1, 3)
                breakbalance_c_find(2, 4) = breakbalance_c_find(2, 2) / breakbalance_c_find(2, 3)
                breakbalance_c_find(3, 4) = breakbalance_c_find(3, 2) / breakbalance_c_find(3, 3)
                breakbalance_c_find(5, 4) = breakbalance_c_find(5, 2) / breakbalance_c_find(5, 3)

                For od = 0 To 11
                    For i = 0 To maxtemp_c - mintemp_c
                        month_c(i, 0) = mintemp_c + i
                        month_c(i, 1) = temparray_cmonth(od, i)
                        If month_c(i, 1) > 0 Then
                            If month_c(i, 0) - Tfl >= 0 Then
                                month_c(i, 2) = heatload * (35 * Rtio * 0.01 - Tfl + (1 - Rtio * 0.01) * month_c(i, 0)) / (35 - Tfl)
                            Else
                                month_c(i, 2) = breakbalance_c_find(0, 1)
                            End If

                            If month_c(i, 0) - Tfca >= 0 Then
                                month_c(i, 3) = equip_c_find(1, 0) + (equip_c_find(3, 0) - equip_c_find(1, 0)) * (35 - month_c(i, 0)) / 6
                                month_c(i, 4) = equip_c_find(0, 0) + (equip_c_find(2, 0) - equip_c_find(0, 0)) * (35 - month_c(i, 0)) / 6
                            Else
                                ' Below Tfca both capacities take their Tfca values, stored in
                                ' rows 5 and 4.
                                month_c(i, 3) = breakbalance_c_find(5, 2)
                                month_c(i, 4) = breakbalance_c_find(4, 2)
                            End If
                            '负荷系数
                            If month_c(i, 2) >= month_c(i, 3) AndAlso month_c(i, 0) <= breakbalance_c_find(1, 0) Then
                                month_c(i, 5) = 1
                            ElseIf month_c(i, 2) < month_c(i, 3) AndAlso month_c(i, 0) <= breakbalance_c_find(1, 0) Then
                                month_c(i, 5) = month_c(i, 2) / month_c(i, 3)
                            End If
                            '节流耗功率附加系数
                            month_c(i, 7) = 1 - 0.25 * (1 - month_c(i, 5))
                            ' Stage shares as in jra4048. Any bin in this range below Tfca uses
                            ' the held capacities.
                            If month_c(i, 0) >= breakbalance_c_find(1, 0) AndAlso month_c(i, 0) <= 35 Then
                                '负荷比系数
                                month_c(i, 8) = (month_c(i, 4) - month_c(i, 2)) / (month_c(i, 4) - month_c(i, 3))
                                month_c(i, 9) = (month_c(i, 2) - month_c(i, 3)) / (month_c(i, 4) - month_c(i, 3))
                            End If

                            ' Strictly above Tfca, the half ratio runs from the Tfca value in row
                            ' 5 to the half balance value. At Tfca itself both branches give the
                            ' same two columns.
                            If month_c(i, 0) - Tfca > 0 Then
                                month_c(i, 10) = breakbalance_c_find(5, 4) + (breakbalance_c_find(1, 4) - breakbalance_c_find(5, 4)) * (month_c(i, 0) - Tfca) / (breakbalance_c_find(1, 0) - Tfca)
                                month_c(i, 11) = breakbalance_c_find(2, 4) + (breakbalance_c_find(3, 4) - breakbalance_c_find(2, 4)) * (month_c(i, 0) - breakbalance_c_find(1, 0)) / (breakbalance_c_find(3, 0) - breakbalance_c_find(1, 0))
                            Else
                                month_c(i, 10) = breakbalance_c_find(5, 4)
                                ' At or below Tfca the rated ratio is held at its line value at
                                ' Tfca.
                                month_c(i, 11) = breakbalance_c_find(2, 4) + (breakbalance_c_find(3, 4) - breakbalance_c_find(2, 4)) * (Tfca - breakbalance_c_find(1, 0)) / (breakbalance_c_find(3, 0) - breakbalance_c_find(1, 0))

                            End If
                            '对应该点的制冷性能数据
                            If month_c(i, 0) < Tfca Then
                                ' Below Tfca, energy uses the held half ratio with the part-load
                                ' factor. A load of 2000, ratio 3.5 and factor 0.9 give about 635
                                ' per hour.
                                month_c(i, 12) = month_c(i, 2) / breakbalance_c_find(5, 4) / month_c(i, 7)
                            ElseIf month_c(i, 0) <= breakbalance_c_find(1, 0) AndAlso month_c(i, 0) >= Tfca Then
                                month_c(i, 12) = month_c(i, 2) / month_c(i, 10) / month_c(i, 7)
                            ElseIf month_c(i, 0) > breakbalance_c_find(1, 0) AndAlso month_c(i, 0) <= breakbalance_c_find(3, 0) Then
                                If abilitytype_a = True Then
                                    month_c(i, 12) = month_c(i, 2) / month_c(i, 11)
                                ElseIf abilitytype_b = True Then
                                    month_c(i, 12) = month_c(i, 8) * month_c(i, 2) / month_c(i, 10) + (month_c(i, 9) * month_c(i, 2)) / month_c(i, 11)
                                End If
                            ElseIf month_c(i, 0) > breakbalance_c_find(3, 0) Then
                                ' Above the rated balance point, hourly energy is the rated-line
                                ' power at the bin's own temperature.
                                month_c(i, 12) = equip_c_find(0, 1) + (equip_c_find(2, 1) - equip_c_find(0, 1)) * (35 - month_c(i, 0)) / 6
                            End If


                            month_c(i, 13) = month_c(i, 1) * month_c(i, 12)
                            totalCSTE = totalCSTE + month_c(i, 13)
                            monthdata(od, 1) += month_c(i, 13)
                            If month_c(i, 2) > month_c(i, 4) Then
                                totalCLoad = totalCLoad + month_c(i, 4) * month_c(i, 1)
                                monthdata(od, 0) += (month_c(i, 4) * month_c(i, 1))
                            Else
                                totalCLoad = totalCLoad + month_c(i, 2) * month_c(i, 1)
                                monthdata(od, 0) += (month_c(i, 2) * month_c(i, 1))
                            End If
                        End If
                    Next
                Next

            ' Unknown types return 1 with monthdata cleared and the totals unchanged.
            Case Else
                Return 1
        End Select
        ' Reached only when the type is 1 to 4 and the balance check has passed.
        Return 0

    End Function


End Class
