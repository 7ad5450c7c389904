/*
 * Works out how much of a rental contract falls outside billing, and looks up an item's base,
 * insurance and long-term-rental rates. Billing times come from a daily window, set in the print
 * options, that opens at HeureDebutFacturationJour and closes at HeureFinFacturationJour. The
 * first and last calendar days are measured against that window in hours or half-days, and the
 * days between them are counted separately. The two non-billable totals work out the first-day and
 * last-day values once, then walk every calendar day of the rental. On each day they add that
 * day's share when the day is in a non-billable period or its weekday is flagged as not billed.
 * The rate getters only consult the item record for the Materiel group, through a freshly created
 * item service, and fall back to zero in every other case.
 */
using galrarix.soltetia.CoreStd;
using System;

namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {
        /// <summary>
        /// Billed hours of the first day: the span from GetTimeSpan1erJourLoc, capped at the
        /// per-day maximum in the application context. The comparison is done in decimal. For
        /// example, a 10 h window (08:00–18:00) with NbHeureParJour = 8 returns 8, while a 6 h
        /// first-day span returns 6.
        /// </summary>
        private double CalculHeurePremierJour(ContratLocation _contrat, OptionsPrinting _options)
        {
            TimeSpan tsFirstDay = GetTimeSpan1erJourLoc(_contrat, _options);

            // si la durée est supérieure à un jour on forcre la durée à un max par jour
            if ((decimal)tsFirstDay.TotalHours > _contrat.AppContext.NbHeureParJour)
            {
                // The cap returns the configured maximum converted to double, so the result never
                // exceeds NbHeureParJour.
                return (double)_contrat.AppContext.NbHeureParJour;
            }

            return tsFirstDay.TotalHours;
        }

        /// <summary>
        /// Mirror of CalculHeurePremierJour for the end date, with the same cap. A rental that
        /// starts and ends on the same date gives 0 here, because GetTimeSpanDernierJourLoc returns
        /// a zero span for it and the first day carries all the hours.
        /// </summary>
        private double CalculHeureDernierJour(ContratLocation _contrat, OptionsPrinting _options)
        {
            TimeSpan tsLastDay = GetTimeSpanDernierJourLoc(_contrat, _options);

            // si la durée est supérieure à un jour on forcre la durée à un max par jour
            if ((decimal)tsLastDay.TotalHours > _contrat.AppContext.NbHeureParJour)
            {
                return (double)_contrat.AppContext.NbHeureParJour;
            }

            return tsLastDay.TotalHours;
        }


        // récuperation du timing du premier jour de location
        // en fonction des règles de facturation des jours 
        // d'une location
        private TimeSpan GetTimeSpan1erJourLoc(ContratLocation _contrat, OptionsPrinting _options)
        {
            // Both billing-hour options are read through .Value, so both must be set. The window
            // is built on the start date only, with seconds forced to zero.
            TimeSpan ts;

            // date de début de facturation du premier jour de location
            DateTime dtStartRental = new DateTime(_contrat.Location.DateDebut.Year,
                                 _contrat.Location.DateDebut.Month,
                                 _contrat.Location.DateDebut.Day,
                                _options.HeureDebutFacturationJour.Value.Hour,
                                _options.HeureDebutFacturationJour.Value.Minute, 0);

            // date de fin de facturation du premier jour de location
            DateTime dtEndRental = new DateTime(_contrat.Location.DateDebut.Year,
                                                _contrat.Location.DateDebut.Month,
                                                _contrat.Location.DateDebut.Day,
                                                _options.HeureFinFacturationJour.Value.Hour,
                                                _options.HeureFinFacturationJour.Value.Minute, 0);

            // End of the portion of the rental that lies on the start date. The cascade below then
            // clips the span from the start to this point against the start date's billing window.
            DateTime dtAddDay;

            // si la date de début est le même jour que la 
            // date de fin alors on prend la date de fin,
            // sinon minuit le lendemain de la date de début
            if (_contrat.Location.DateDebut.Date == _contrat.Location.DateFin.Date)
            {
                // Same-date rental: the first day ends at the real return time, so the span can be
                // shorter than the window.
                dtAddDay = _contrat.Location.DateFin;
            }
            else
            {
                // Multi-day rental: the first day runs until the midnight after the start. With a
                // window of 08:00–18:00 and a start at 10:00, this point is past 18:00, so the
                // branch "start inside, end past the window" gives 18:00 − 10:00 = 8 h.
                dtAddDay = _contrat.Location.DateDebut.Date.AddDays(1);
            }

            // forcer l'intervalle du premier jour de location
            // entre l'heure de début de facturation
            // et l'heure de fin de facturation
            if (_contrat.Location.DateFin < dtStartRental ||
                _contrat.Location.DateDebut > dtEndRental)
            {
                // Rental entirely before the window opens or after it closes on the start date. A
                // date minus itself gives a zero span.
                ts = dtEndRental.Subtract(dtEndRental);
            }
            else if (_contrat.Location.DateDebut >= dtStartRental && 
                     _contrat.Location.DateDebut <= dtEndRental &&
                     dtAddDay >= dtStartRental &&
                     dtAddDay <= dtEndRental)
            {
                // intervalle corresponds en entier à un intérieur d’une journée

                // renvoie la durée de la location sur le premier jour
                ts = dtAddDay.Subtract(_contrat.Location.DateDebut);
            }
            else if (_contrat.Location.DateDebut <  dtStartRental &&
                     dtAddDay >  dtStartRental &&
                     dtAddDay <= dtEndRental)
            {
                // début < limitebasse   et   limitebasse< fin < limitehaute
                ts = dtAddDay.Subtract(dtStartRental);
            }
            else if (_contrat.Location.DateDebut >=  dtStartRental &&
                     _contrat.Location.DateDebut <  dtEndRental &&
                     dtAddDay > dtEndRental)
            {
                // limitebasse< début < limitehaute   et   fin > limitehaute
                ts = dtEndRental.Subtract(_contrat.Location.DateDebut);
            }
            else if (_contrat.Location.DateDebut <  dtStartRental &&
                     dtAddDay > dtEndRental)
            {
                // début < limitebasse   et   fin > limitehaute
                ts = dtEndRental.Subtract(dtStartRental);
            }
            else
            {
                // Any combination not matched above gives zero. Examples are a same-date rental
                // that ends exactly at the window opening, or one that starts exactly at the
                // window closing and carries on past it.
                ts = dtEndRental.Subtract(dtEndRental);
            }

            return ts;
        }

        /// <summary>
        /// Billed span of the last calendar day, clipped to the billing window on the end date. A
        /// same-date rental returns zero here, since GetTimeSpan1erJourLoc already covers its whole
        /// duration.
        /// </summary>
        private TimeSpan GetTimeSpanDernierJourLoc(ContratLocation _contrat, OptionsPrinting _options)
        {
            TimeSpan ts;
            DateTime dtAddDay;
            DateTime dtEndRental;

            // si les dates de début et de fin diffèrent
            // alors on force l'intervalle d'un jour
            if (_contrat.Location.DateDebut.Date != _contrat.Location.DateFin.Date)
            {
                // date de début de facturation du dernier jour de location
                DateTime dtStartRental = new DateTime(_contrat.Location.DateFin.Year,
                                     _contrat.Location.DateFin.Month,
                                     _contrat.Location.DateFin.Day,
                                    _options.HeureDebutFacturationJour.Value.Hour,
                                    _options.HeureDebutFacturationJour.Value.Minute, 0);

                // date de fin de facturation du dernier jour de location
                dtEndRental = new DateTime(_contrat.Location.DateFin.Year,
                                                    _contrat.Location.DateFin.Month,
                                                    _contrat.Location.DateFin.Day,
                                                    _options.HeureFinFacturationJour.Value.Hour,
                                                    _options.HeureFinFacturationJour.Value.Minute, 0);

                // Le logiciel le date du dernier jour de location 
                // comme étant la veille à 00h ce qui veut dire
                // que le dernier jour n'est pas facturé s'il ne dépasse pas les horaires de facturation
                // pour gérer le cas où le dernier jour ne dépasse pas les horaires de facturation on veut considérer qu'il commence 
                // à minuit pour le décaler d'un jour et enclencher la facturation du jour. 00h le jour de départ considéré comme 00h le lendemain

                if (_contrat.Location.DateFin.Hour == 0 &&
                    _contrat.Location.DateFin.Minute == 0 &&
                    _contrat.Location.DateFin.Second == 0)
                {
                    // An end at exactly 00:00:00 is moved to the following midnight, so the whole
                    // end-date window is billed instead of nothing. For example, an end of day E
                    // at 00:00 becomes E+1 00:00, which is past any window closing on E, and the
                    // full window is counted.
                    dtAddDay = _contrat.Location.DateFin.AddDays(1);
                }
                else
                {
                    // Any other end time is used as it is and clipped against the window below.
                    dtAddDay = _contrat.Location.DateFin;
                }

                // Si la date ajouté >  startRental
                //      si Si la date ajouté >  endRental  
                //          new ts = endRental - startRental
                //      Sinon
                //          ts = addDay - startRental
                // Sinon
                // ts = _contrat.Location.DateFin - _contrat.Location.DateFin --> 0
                if (dtAddDay > dtStartRental)
                {
                    if (dtAddDay > dtEndRental)
                    {
                        // The return comes after the window closes, so the whole window counts.
                        // With 08:00–18:00, that is 10 h.
                        ts = dtEndRental.Subtract(dtStartRental);
                    }
                    else
                    {
                        // The return falls inside the window, so only the part from the opening
                        // counts. A return at 14:30 with an 08:00 opening gives 6.5 h.
                        ts = dtAddDay.Subtract(dtStartRental);
                    }
                }
                else
                {
                    // The return is at or before the window opening, so the last day bills
                    // nothing.
                    ts = dtAddDay.Subtract(dtAddDay);
                }
            }
            else
            {
                // Same start and end date: zero, so the hours of a one-day rental are not counted
                // twice.
                ts = _contrat.Location.DateFin.Subtract(_contrat.Location.DateFin);
            }


            return ts;
        }

        /// <summary>
        /// Half-days billed on the end date of a multi-day rental: 0, 1 or 2, judged against the
        /// midpoint of the end date's billing window. A same-date rental returns 0, because
        /// CalculDemiJourneePremierJour already scores that day.
        /// </summary>
        private int CalculDemiJourneeDernierJour(ContratLocation _contrat, OptionsPrinting _options)
        {

            // si les dates de début diffèrent de la date de fin
            // alors on calcul la durée d'un demi jour (1 ou 2)
            if (_contrat.Location.DateDebut.Date != _contrat.Location.DateFin.Date)
            {
                // date de début du dernier jour de facturation de la journée
                DateTime dtStartRental = new DateTime(_contrat.Location.DateFin.Year,
                                     _contrat.Location.DateFin.Month,
                                     _contrat.Location.DateFin.Day,
                                    _options.HeureDebutFacturationJour.Value.Hour,
                                    _options.HeureDebutFacturationJour.Value.Minute, 0);



                // date de fin du derniée jour de facturation de la journée
                DateTime dtEndRental = new DateTime(_contrat.Location.DateFin.Year,
                                                    _contrat.Location.DateFin.Month,
                                                    _contrat.Location.DateFin.Day,
                                                    _options.HeureFinFacturationJour.Value.Hour,
                                                    _options.HeureFinFacturationJour.Value.Minute, 0);


                // A window closing at 00:00 is read as closing at the following midnight, so the
                // window length and its midpoint stay positive. With 08:00–00:00 the window is 16
                // h and the midpoint is 16:00.
                if (_options.HeureFinFacturationJour.Value.Hour == 0 && _options.HeureFinFacturationJour.Value.Hour == 0 && _options.HeureFinFacturationJour.Value.Minute == 0) 
                {
                    dtEndRental = dtEndRental.AddDays(1);
                }

                TimeSpan tsFirstDay = GetTimeSpan1erJourLoc(_contrat, _options);

                TimeSpan tsBrut = dtEndRental.Subtract(dtStartRental);

                // Half of the window length, in hours. For 08:00–18:00 this is 10 / 2 = 5, so the
                // midpoint is 13:00.
                double half = tsBrut.TotalHours / 2;

                // An end at 00:00 runs through the whole last day, as in GetTimeSpanDernierJourLoc.
                DateTime dtFin = _contrat.Location.DateFin;
                if (dtFin.Hour == 0 && dtFin.Minute == 0 && dtFin.Second == 0)
                {
                    dtFin = dtFin.AddDays(1);
                }

                // forcer l'intervalle du premier jour de location
                // entre l'heure de début de facturation
                // et l'heure de fin de facturation
                if (_contrat.Location.DateDebut < dtStartRental.AddHours(half)
                      &&
                    dtFin > dtStartRental.AddHours(half))
                {
                    // The rental started before the end date's midpoint and is returned after it,
                    // so both half-days of the last day are billed. For example, with a 13:00
                    // midpoint, a return at 15:00 (or at 00:00, moved to the next midnight) gives
                    // 2.
                    return 2;
                }
                else if (
                         dtFin >= dtStartRental &&
                         dtFin <= dtStartRental.AddHours(half))
                {
                    // The return falls between the window opening and the midpoint, so only the
                    // morning half is billed. A return at 11:00 with an 08:00–18:00 window gives
                    // 1.
                    return 1;
                }
                else if (
                         _contrat.Location.DateDebut >= dtStartRental.AddHours(half) &&
                         _contrat.Location.DateDebut <= dtEndRental)
                {
                    // The start lies between the midpoint and the window closing on the end date,
                    // so only the afternoon half is billed. Anything else, such as a return at
                    // 07:00 before the window opens, falls to 0.
                    return 1;
                }
                else

                    return 0;
            }
            else

            return 0;
        }

        /// <summary>
        /// Number of whole calendar days strictly between the start date and the end date. Times of
        /// day are dropped.
        /// </summary>
        private int CalculJourneeEntrePremieretDernierJour(ContratLocation _contrat, OptionsPrinting _options)
        {
            if (_contrat.Location.DateDebut.Date != _contrat.Location.DateFin.Date)
            {
                // Midnight following the start date, which is the first day fully inside the
                // rental.
                DateTime dt1 = new DateTime(_contrat.Location.DateDebut.Date.Year, _contrat.Location.DateDebut.Date.Month, _contrat.Location.DateDebut.Date.Day, 0, 0, 0).AddDays(1);

                DateTime dt2 = new DateTime(_contrat.Location.DateFin.Date.Year, _contrat.Location.DateFin.Date.Month, _contrat.Location.DateFin.Date.Day, 0, 0, 0);

                // Midnight of the end date minus that. For example, a start on Monday and an end
                // on Thursday gives Tuesday and Wednesday, so 2. Consecutive dates give 0, and the
                // same date takes the else branch and also gives 0.
                return dt2.Subtract(dt1).Days;
            }
            else
                return 0; ;
        }


        // calcul le nombre d'heures non facturables pour un contrat de location
        private decimal CalculNbHeureNonFacturables(ContratLocation _contrat, OptionsPrinting _options, Item _it)
        {
            // dtStart keeps the start's time of day as it advances. Only its .Date is compared, so
            // that time does not change which days are visited.
            DateTime dtStart = _contrat.Location.DateDebut;
            DateTime dtEnd = _contrat.Location.DateFin;
            // The first-day and last-day hours are worked out once, before the loop. Every
            // matching day then picks one of these two values or the full-day maximum through
            // GetNombreHeureDuJour.
            double double1erJour = this.CalculHeurePremierJour(_contrat, _options);
            double doubleDernierJour = this.CalculHeureDernierJour(_contrat, _options);
            // The day counter starts at 1, so GetNombreHeureDuJour can recognise the first visited
            // day regardless of its date.
            int CompteurJour = 1;

            // Running total of hours on days that are not billed. It is kept in double and
            // converted to decimal only on return.
            double dNbHeureTotaleNonFacturees = 0;

            // The loop steps a full day from the start timestamp and compares dates only, so it
            // runs once per calendar day of the rental, the end date included.
            while (dtStart.Date <= dtEnd.Date)
            {
                //verifier si la date en cours appartient à une peridode de non facturation
                if (!CurrentDateEstDansPeriodeNonFacturable(dtStart, _contrat, _it))
                {
                    // Each of the seven checks pairs a weekday flag with that weekday. A date has
                    // exactly one DayOfWeek, so each day adds its hours at most once in this
                    // branch. A day in a non-billable period takes the else branch and adds them
                    // whatever its weekday flag says.
                    if (_options.LundiEstAFacturer == false
                       && (dtStart.Date.DayOfWeek == DayOfWeek.Monday))
                    {
                        dNbHeureTotaleNonFacturees += GetNombreHeureDuJour(_contrat, _options, CompteurJour, double1erJour, doubleDernierJour, dtStart, dtEnd);
                    }
                    if (_options.MardiEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Tuesday))
                    {
                        dNbHeureTotaleNonFacturees += GetNombreHeureDuJour(_contrat, _options, CompteurJour, double1erJour, doubleDernierJour, dtStart, dtEnd);
                    }
                    if (_options.MercrediEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Wednesday))
                    {
                        dNbHeureTotaleNonFacturees += GetNombreHeureDuJour(_contrat, _options, CompteurJour, double1erJour, doubleDernierJour, dtStart, dtEnd);
                    }
                    if (_options.JeudiEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Thursday))
                    {
                        dNbHeureTotaleNonFacturees += GetNombreHeureDuJour(_contrat, _options, CompteurJour, double1erJour, doubleDernierJour, dtStart, dtEnd);
                    }
                    if (_options.VendrediEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Friday))
                    {
                        dNbHeureTotaleNonFacturees += GetNombreHeureDuJour(_contrat, _options, CompteurJour, double1erJour, doubleDernierJour, dtStart, dtEnd);
                    }
                    if (_options.SamediEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Saturday))
                    {
                        dNbHeureTotaleNonFacturees += GetNombreHeureDuJour(_contrat, _options, CompteurJour, double1erJour, doubleDernierJour, dtStart, dtEnd);
                    }
                    if (_options.DimancheEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Sunday))
                    {
                        dNbHeureTotaleNonFacturees += GetNombreHeureDuJour(_contrat, _options, CompteurJour, double1erJour, doubleDernierJour, dtStart, dtEnd);
                    }
                }
                else
                {
                    // forcer la quantité de jour à ne pas facturer en jour non facturable
                    dNbHeureTotaleNonFacturees += GetNombreHeureDuJour(_contrat, _options, CompteurJour, double1erJour, doubleDernierJour, dtStart, dtEnd);
                }

                // The counter and the date advance together, so the counter stays equal to the
                // 1-based position of the day in the rental.
                CompteurJour = CompteurJour + 1;
                dtStart = dtStart.AddDays(1);
            }
            // For example, take a rental from Friday 10:00 to Monday 12:00 where Saturday and
            // Sunday are not billed and no period applies. Saturday and Sunday each add the
            // full-day maximum, and Friday and Monday add nothing.
            return (decimal)dNbHeureTotaleNonFacturees;
        }

        /// <summary>
        /// Hours a given day would bill: first-day hours for day 1, last-day hours when the current
        /// date is the end date, and a full day's maximum otherwise.
        /// </summary>
        private double GetNombreHeureDuJour(ContratLocation _contrat, OptionsPrinting _options, int _CompteurJour, double _nbHeureJour1, double _nbHeureDernierJour, DateTime _CurrentDate, DateTime _EndDate)
        {
            // The first day is tested before the end date. A same-date rental therefore gets the
            // first-day hours, which cover its whole duration, rather than the last-day value,
            // which is zero for it.
            if (_CompteurJour == 1)
            {
                return _nbHeureJour1;
            }
            else if (_CurrentDate.Date == _EndDate.Date)
            {
                return _nbHeureDernierJour;
            }
            else
            {
                // A day strictly between the first and last dates counts as the maximum daily
                // hours given by GetNbHeureMaxParJour.
                return GetNbHeureMaxParJour(_contrat, _options).TotalHours;
            }
        }

        /// <summary>
        /// Half-days billed on the start date: 0, 1 or 2, judged against the midpoint of the start
        /// date's billing window. For a same-date rental this is the whole count.
        /// </summary>
        private int CalculDemiJourneePremierJour(ContratLocation _contrat, OptionsPrinting _options)
        {
                // date de début du premier jour de facturation de la journée
                DateTime dtStartRental = new DateTime(_contrat.Location.DateDebut.Year,
                                     _contrat.Location.DateDebut.Month,
                                     _contrat.Location.DateDebut.Day,
                                    _options.HeureDebutFacturationJour.Value.Hour,
                                    _options.HeureDebutFacturationJour.Value.Minute, 0);



                // date de fin du premier jour de facturation de la journée
                DateTime dtEndRental = new DateTime(_contrat.Location.DateDebut.Year,
                                                    _contrat.Location.DateDebut.Month,
                                                    _contrat.Location.DateDebut.Day,
                                                    _options.HeureFinFacturationJour.Value.Hour,
                                                    _options.HeureFinFacturationJour.Value.Minute, 0);

                // A window closing at 00:00 is pushed to the next midnight, as in
                // CalculDemiJourneeDernierJour, so the window length and midpoint are measured to
                // the end of the day.
                if (_options.HeureFinFacturationJour.Value.Hour == 0 && _options.HeureFinFacturationJour.Value.Hour == 0 && _options.HeureFinFacturationJour.Value.Minute == 0)
                {
                    dtEndRental = dtEndRental.AddDays(1);
                }

                TimeSpan tsFirstDay = GetTimeSpan1erJourLoc(_contrat, _options);

                TimeSpan tsBrut = dtEndRental.Subtract(dtStartRental);

                // Half of the window length, in hours. With 08:00–18:00 the midpoint is 08:00 + 5
                // h = 13:00.
                double half = tsBrut.TotalHours / 2;

                // forcer l'intervalle du premier jour de location
                // entre l'heure de début de facturation
                // et l'heure de fin de facturation
                if (_contrat.Location.DateDebut < dtStartRental.AddHours(half)
                      &&
                    _contrat.Location.DateFin > dtStartRental.AddHours(half))
                {
                    // The rental starts before the midpoint and ends after it, on the same or a
                    // later date, so both halves of the first day are billed. A start at 09:00
                    // with a return the next day gives 2, and so does a start at 07:00 before the
                    // window opens.
                    return 2;
                }
                else if (
                         _contrat.Location.DateFin >= dtStartRental &&
                         _contrat.Location.DateFin <= dtStartRental.AddHours(half))
                {
                    // The return falls between the window opening and the midpoint, which only a
                    // same-day rental can do. Only the morning half is billed: 07:00–12:00 gives
                    // 1.
                    return 1;
                }
                else if (
                         _contrat.Location.DateDebut >= dtStartRental.AddHours(half) &&
                         _contrat.Location.DateDebut <= dtEndRental)
                {
                    // The start lies in the afternoon half, from the midpoint to the window
                    // closing, so one half-day is billed. A start at 14:00 gives 1. A start at
                    // 19:00, after closing, matches nothing and gives 0.
                    return 1;
                }
                else
                    return 0;
        }

        /// <summary>
        /// Half-day version of CalculNbHeureNonFacturables. It walks each calendar day of the
        /// rental and adds that day's half-day count when the day falls in a non-billable period or
        /// on a weekday that is not billed.
        /// </summary>
        private int CalculNbDemiJourneeNonFacturables(ContratLocation _contrat, OptionsPrinting _options, Item _it)
        {
            DateTime dtStart = _contrat.Location.DateDebut;
            DateTime dtEnd = _contrat.Location.DateFin;
            // The first-day and last-day half-day counts are worked out once, before the loop, and
            // reused for the matching days.
            int demijour1erjour = this.CalculDemiJourneePremierJour(_contrat, _options);
            int demijourDernierJour = this.CalculDemiJourneeDernierJour(_contrat, _options);
            int CompteurJour = 1;

            int NbTotalDemiJourneeNonFacturees = 0;

            // The loop advances a full day at a time and compares dates only, so it visits each
            // calendar day from the start date to the end date, both included.
            while (dtStart.Date <= dtEnd.Date)
            {
                //verifier si la date en cours appartient à une peridode de non facturation
                if (!CurrentDateEstDansPeriodeNonFacturable(dtStart, _contrat, _it))
                {
                    // As in the hour version, only the one branch that matches the day's weekday
                    // can add, so a day is counted at most once.
                    if (_options.LundiEstAFacturer == false
                       && (dtStart.Date.DayOfWeek == DayOfWeek.Monday))
                    {
                        NbTotalDemiJourneeNonFacturees += GetNombreDemiJourneeDuJour(CompteurJour, demijour1erjour, demijourDernierJour, dtStart, dtEnd);
                    }
                    if (_options.MardiEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Tuesday))
                    {
                        NbTotalDemiJourneeNonFacturees += GetNombreDemiJourneeDuJour(CompteurJour, demijour1erjour, demijourDernierJour, dtStart, dtEnd);
                    }
                    if (_options.MercrediEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Wednesday))
                    {
                        NbTotalDemiJourneeNonFacturees += GetNombreDemiJourneeDuJour(CompteurJour, demijour1erjour, demijourDernierJour, dtStart, dtEnd);
                    }
                    if (_options.JeudiEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Thursday))
                    {
                        NbTotalDemiJourneeNonFacturees += GetNombreDemiJourneeDuJour(CompteurJour, demijour1erjour, demijourDernierJour, dtStart, dtEnd);
                    }
                    if (_options.VendrediEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Friday))
                    {
                        NbTotalDemiJourneeNonFacturees += GetNombreDemiJourneeDuJour(CompteurJour, demijour1erjour, demijourDernierJour, dtStart, dtEnd);
                    }
                    if (_options.SamediEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Saturday))
                    {
                        NbTotalDemiJourneeNonFacturees += GetNombreDemiJourneeDuJour(CompteurJour, demijour1erjour, demijourDernierJour, dtStart, dtEnd);
                    }
                    if (_options.DimancheEstAFacturer == false
                        && (dtStart.Date.DayOfWeek == DayOfWeek.Sunday))
                    {
                        NbTotalDemiJourneeNonFacturees += GetNombreDemiJourneeDuJour(CompteurJour, demijour1erjour, demijourDernierJour, dtStart, dtEnd);
                    }
                }
                else
                {
                    // forcer la quantité de jour à ne pas facturer en jour non facturable
                    NbTotalDemiJourneeNonFacturees += GetNombreDemiJourneeDuJour(CompteurJour, demijour1erjour, demijourDernierJour, dtStart, dtEnd);
                }

                // The counter and the date advance together. Day 1 is always the start date, which
                // GetNombreDemiJourneeDuJour relies on.
                CompteurJour = CompteurJour + 1;
                dtStart = dtStart.AddDays(1);
            }
            // For example, take a rental from Friday 09:00 to Monday 11:00 where Sunday is not
            // billed, with a window of 08:00–18:00. Sunday is a middle day and adds 2, so the
            // result is 2.
            return NbTotalDemiJourneeNonFacturees;
        }

        /// <summary>
        /// Half-days a given day contributes: the first-day count on day 1, the last-day count on
        /// the end date, and 2 for any full day in between.
        /// </summary>
        private int GetNombreDemiJourneeDuJour(int _CompteurJour, int _nbDemiJourneeJour1, int _nbDemiJourneeDernierJour, DateTime _CurrentDate, DateTime _EndDate)
        {
            // Day 1 is tested first, so a same-date rental uses the first-day count. The last-day
            // count is 0 for such a rental anyway.
            if (_CompteurJour == 1)
            {
                return _nbDemiJourneeJour1;
            }
            else if (_CurrentDate.Date == _EndDate.Date)
            {
                return _nbDemiJourneeDernierJour;
            }
            else
            {
                // A middle day holds both halves of the billing window.
                return 2;
            }
        }

        /// <summary>
        /// Counts the Saturdays and Sundays in the rental that are not in a non-billable period.
        /// Each one counts as a whole day, including a start or end date that falls on a weekend.
        /// The weekday billing flags are not consulted here.
        /// </summary>
        private int CalculNbJourFacturableInWeekend(ContratLocation _contrat, OptionsPrinting _options, Item _it)
        {
            DateTime dtStart = _contrat.Location.DateDebut;
            DateTime dtEnd = _contrat.Location.DateFin;

            int CompteurJourFacturableInWeekend = 0;

            while (dtStart.Date <= dtEnd.Date)
            {
                //verifier si la date en cours appartient à une peridode de non facturation
                if (!CurrentDateEstDansPeriodeNonFacturable(dtStart, _contrat, _it))
                {
                    // For example, a rental from Friday to Monday with no non-billable period
                    // returns 2: Saturday and Sunday.
                    if (dtStart.Date.DayOfWeek == DayOfWeek.Saturday
                        || dtStart.Date.DayOfWeek == DayOfWeek.Sunday
                        )
                    {
                        CompteurJourFacturableInWeekend++;
                    }
                }

                // The date advances by whole days, and only its .Date is compared, so each
                // calendar day is tested once.
                dtStart = dtStart.AddDays(1);
            }
            return CompteurJourFacturableInWeekend;
        }



        /// <summary>
        /// Base rate of an item for the contract's rate settings. Only the Materiel group has rates
        /// on its item record. The Accessoire, Consommable, Main_d_oeuvre and Transport groups, and
        /// any unknown group, return zero.
        /// </summary>
        private decimal GetTarifBaseInFicheItem(Item _Item, ContratLocation _contrat)
        {
            switch (_Item.IdItemGroup)
            {
                case (int)Constantes._enumIdItemGroup.Accessoire:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Consommable:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Main_d_oeuvre:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Materiel:
                    // A new item service is created for each call, and the record is looked up by
                    // the item's IdItem.
                    IItem2018Service itemServ = ServiceFactory.CreateServiceItem2018();
                    // avecc le idItem on récupère la fiche section item2018
                    Item2018 itrecup = itemServ.GetItem2018ByIdItem(_Item.IdItem);
                    // When no record exists for the item, the code breaks out of the switch and
                    // falls through to the final zero.
                    if (itrecup != null)
                    {
                        return GetTarifBaseItem2018InFiche(itrecup, _contrat);
                    }
                    break;


                case (int)Constantes._enumIdItemGroup.Transport:
                    return decimal.Zero;
                default:
                    break;
            }


            // Shared fallback: zero for a Materiel item with no record and for any group id not
            // listed.
            return decimal.Zero;
        }

        /// <summary>
        /// Picks one base-rate field of the record in two steps. The outer switch uses the
        /// contract's billing frequency code (a byte). The inner switch uses its A/B/C rate tier (a
        /// short).
        /// </summary>
        private decimal GetTarifBaseItem2018InFiche(Item2018 _Item, ContratLocation _contrat)
        {
            // The frequency and the tier both come from TarificationLocationAuto in the contract's
            // Tarification_2018 settings. Nothing in the item decides which field is read.
            switch (_contrat.Tarification_2018.TarificationLocationAuto.FrequenceTarifBase)
            {
                case (byte)FrequenceTarificationEnum.Demi_Heure:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_DemiH_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_DemiH_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_DemiH_C;
                    }
                    // When the tier is not A, B or C, the inner switch matches nothing. The break
                    // then leads to the zero at the end instead of a rate of another tier.
                    break;
                case (byte)FrequenceTarificationEnum.Heure:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_1H_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_1H_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_1H_C;
                    }
                    break;
                // Each frequency code reads the rate fields of its own duration.
                case (byte)FrequenceTarificationEnum.Demi_Journee:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_DemiJ_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_DemiJ_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_DemiJ_C;
                    }
                    break;

                case (byte)FrequenceTarificationEnum.Jour:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_1J_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_1J_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_1J_C;
                    }
                    break;

                // Jour_TTC reads the tax-inclusive one-day fields (Tarif_TTC_1J_*). The other
                // frequencies read the plain rate fields.
                case (byte)FrequenceTarificationEnum.Jour_TTC:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_TTC_1J_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_TTC_1J_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_TTC_1J_C;
                    }
                    break;

                case (byte)FrequenceTarificationEnum.Deux_Jour:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_2J_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_2J_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_2J_C;
                    }
                    break;

                case (byte)FrequenceTarificationEnum.Trois_Jour:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_3J_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_3J_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_3J_C;
                    }
                    break;

                case (byte)FrequenceTarificationEnum.Quatre_Jour:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_4J_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_4J_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_4J_C;
                    }
                    break;

                case (byte)FrequenceTarificationEnum.Cinq_Jour:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_5J_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_5J_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_5J_C;
                    }
                    break;

                // The weekend frequency has its own set of rate fields. It is separate from the
                // multi-day rates above, and its day count comes from
                // CalculNbJourFacturableInWeekend.
                case (byte)FrequenceTarificationEnum.Weekend:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_Weekend_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_Weekend_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_Weekend_C;
                    }
                    break;

                case (byte)FrequenceTarificationEnum.Semaine:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_Semaine_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_Semaine_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_Semaine_C;
                    }
                    break;

                case (byte)FrequenceTarificationEnum.Mois:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_Mois_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_Mois_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_Mois_C;
                    }
                    break;


                case (byte)FrequenceTarificationEnum.Trimestre:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_Trimestre_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_Trimestre_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_Trimestre_C;
                    }
                    break;


                

                case (byte)FrequenceTarificationEnum.Annee:
                    switch (_contrat.Tarification_2018.TarificationLocationAuto.NumTarifABC)
                    {
                        case (short)TypeTarifEnum.TarifA:
                            return _Item.TarifBaseItem.Tarif_Annee_A;
                        case (short)TypeTarifEnum.TarifB:
                            return _Item.TarifBaseItem.Tarif_Annee_B;
                        case (short)TypeTarifEnum.TarifC:
                            return _Item.TarifBaseItem.Tarif_Annee_C;
                    }
                    break;
            }

            // An unknown frequency, or an unknown tier inside a known frequency, gives a zero base
            // rate.
            return decimal.Zero;
        }

        /// <summary>
        /// retournne le tarif annexe "premier jour" de l'item
        /// </summary>
        /// <param name="_Item"></param>
        /// <param name="_contrat"></param>
        /// <returns></returns>
        protected decimal GetTarifAssurance_1erJour_InFicheItem(Item _Item, ContratLocation _contrat)
        {
            // Insurance is read only for the Materiel group. Every other group returns zero at
            // once through the default case.
            switch (_Item.IdItemGroup)
            {
                case (int)Constantes._enumIdItemGroup.Materiel:
                    // A service is created on each call, and the record is fetched by IdItem.
                    IItem2018Service itemServ = ServiceFactory.CreateServiceItem2018();
                    // avecc le idItem on récupère la fiche section item2018
                    Item2018 itrecup = itemServ.GetItem2018ByIdItem(_Item.IdItem);
                    if (itrecup != null)
                    {
                        return GetTarifInFicheItem_Assurance_1erJour(itrecup, _contrat);
                    }
                    // A Materiel item with no record leaves the switch and returns the final zero.
                    break;
                // assurance seulement en matériel
                default:
                    return decimal.Zero;
            }


            return decimal.Zero;
        }

        /// <summary>
        /// retourne le tarif annexe "jour suivant" de l'item
        /// </summary>
        /// <param name="_Item"></param>
        /// <param name="_contrat"></param>
        /// <returns></returns>
        protected decimal GetTarifAssurance_JourSuivant_InFicheItem(Item _Item, ContratLocation _contrat)
        {
            // Same pattern as the first-day insurance getter, but it returns the rate charged for
            // each following day.
            switch (_Item.IdItemGroup)
            {
                case (int)Constantes._enumIdItemGroup.Materiel:
                    IItem2018Service itemServ = ServiceFactory.CreateServiceItem2018();
                    // avecc le idItem on récupère la fiche section item2018
                    Item2018 itrecup = itemServ.GetItem2018ByIdItem(_Item.IdItem);
                    if (itrecup != null)
                    {
                        return GetTarifInFicheItem_Assurance_JourSuivant(itrecup, _contrat);
                    }
                    break;
                // assurance seulement en matériel
                default:
                    return decimal.Zero;
            }


            return decimal.Zero;
        }

        /// <summary>
        /// retournne le tarif annexe "premier jour" de l'item
        /// </summary>
        /// <param name="_Item"></param>
        /// <param name="_contrat"></param>
        /// <returns></returns>
        protected decimal GetTarifAssurance_TTC_1erJour_InFicheItem(Item _Item, ContratLocation _contrat)
        {
            // Tax-inclusive counterpart of the first-day insurance getter. It is limited to
            // Materiel in the same way and returns zero when there is no record.
            switch (_Item.IdItemGroup)
            {
                case (int)Constantes._enumIdItemGroup.Materiel:
                    IItem2018Service itemServ = ServiceFactory.CreateServiceItem2018();
                    // avecc le idItem on récupère la fiche section item2018
                    Item2018 itrecup = itemServ.GetItem2018ByIdItem(_Item.IdItem);
                    if (itrecup != null)
                    {
                        return GetTarifInFicheItem_Assurance_TTC_1erJour(itrecup, _contrat);
                    }
                    break;
                // assurance seulement en matériel
                default:
                    return decimal.Zero;
            }


            return decimal.Zero;
        }

        /// <summary>
        /// retourne le tarif annexe "jour suivant" de l'item
        /// </summary>
        /// <param name="_Item"></param>
        /// <param name="_contrat"></param>
        /// <returns></returns>
        protected decimal GetTarifAssurance_TTC_JourSuivant_InFicheItem(Item _Item, ContratLocation _contrat)
        {
            // Tax-inclusive counterpart of the following-day insurance getter. The group filter
            // and the zero fallbacks are the same.
            switch (_Item.IdItemGroup)
            {
                case (int)Constantes._enumIdItemGroup.Materiel:
                    IItem2018Service itemServ = ServiceFactory.CreateServiceItem2018();
                    // avecc le idItem on récupère la fiche section item2018
                    Item2018 itrecup = itemServ.GetItem2018ByIdItem(_Item.IdItem);
                    if (itrecup != null)
                    {
                        return GetTarifInFicheItem_Assurance_TTC_JourSuivant(itrecup, _contrat);
                    }
                    break;
                // assurance seulement en matériel
                default:
                    return decimal.Zero;
            }


            return decimal.Zero;
        }



        /// <summary>
        /// Reads the first-day insurance rate from the record's base-rate block, or zero when the
        /// record is null. The contract argument is not read.
        /// </summary>
        private decimal GetTarifInFicheItem_Assurance_1erJour(Item2018 _Item, ContratLocation _contrat)
        {
            if (_Item != null)
            {
                return _Item.TarifBaseItem.Assurance_1erJour;
            }
            else
                return decimal.Zero;

        }

        /// <summary>
        /// Reads the insurance rate for each following day, or zero when the record is null.
        /// </summary>
        private decimal GetTarifInFicheItem_Assurance_JourSuivant(Item2018 _Item, ContratLocation _contrat)
        {
            if (_Item != null)
            {
                return _Item.TarifBaseItem.Assurance_JourSuivant;
            }
            else
                return decimal.Zero;
        }

        /// <summary>
        /// Reads the tax-inclusive first-day insurance rate, or zero when the record is null.
        /// </summary>
        private decimal GetTarifInFicheItem_Assurance_TTC_1erJour(Item2018 _Item, ContratLocation _contrat)
        {
            if (_Item != null)
            {
                return _Item.TarifBaseItem.AssuranceTTC_1erJour;
            }
            else
                return decimal.Zero;

        }

        /// <summary>
        /// Reads the tax-inclusive insurance rate for each following day, or zero when the record
        /// is null.
        /// </summary>
        private decimal GetTarifInFicheItem_Assurance_TTC_JourSuivant(Item2018 _Item, ContratLocation _contrat)
        {
            if (_Item != null)
            {
                return _Item.TarifBaseItem.AssuranceTTC_JourSuivant;
            }
            else
                return decimal.Zero;
        }

        /// <summary>
        /// First long-term-rental payment of an item. Only the Materiel group has one, read from
        /// its record. The other listed groups, unknown groups and a missing record all give zero.
        /// </summary>
        protected decimal GetTarifLLD_1erLoyer_InFicheItem(Item _Item, ContratLocation _contrat)
        {
            switch (_Item.IdItemGroup)
            {
                case (int)Constantes._enumIdItemGroup.Accessoire:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Consommable:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Main_d_oeuvre:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Materiel:
                    // A service is created on each call, and the lookup is by IdItem, as in the
                    // other getters.
                    IItem2018Service itemServ = ServiceFactory.CreateServiceItem2018();
                    // avecc le idItem on récupère la fiche section item2018
                    Item2018 itrecup = itemServ.GetItem2018ByIdItem(_Item.IdItem);
                    if (itrecup != null)
                    {
                        return GetTarifInFicheItem_LLD1erLoyer(itrecup, _contrat);
                    }
                    break;


                case (int)Constantes._enumIdItemGroup.Transport:
                    return decimal.Zero;
                default:
                    break;
            }


            return decimal.Zero;
        }

        /// <summary>
        /// Same pattern as GetTarifLLD_1erLoyer_InFicheItem, but it returns the amount of each
        /// following payment.
        /// </summary>
        private decimal GetTarifLLD_LoyerSuivant_InFicheItem(Item _Item, ContratLocation _contrat)
        {
            switch (_Item.IdItemGroup)
            {
                case (int)Constantes._enumIdItemGroup.Accessoire:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Consommable:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Main_d_oeuvre:
                    return decimal.Zero;
                case (int)Constantes._enumIdItemGroup.Materiel:
                    IItem2018Service itemServ = ServiceFactory.CreateServiceItem2018();
                    // avecc le idItem on récupère la fiche section item2018
                    Item2018 itrecup = itemServ.GetItem2018ByIdItem(_Item.IdItem);
                    if (itrecup != null)
                    {
                        return GetTarifInFicheItem_LLDLoyerSuivant(itrecup, _contrat);
                    }
                    break;


                case (int)Constantes._enumIdItemGroup.Transport:
                    return decimal.Zero;
                default:
                    break;
            }

            return decimal.Zero;
        }

        /// <summary>
        /// Reads the first long-term payment from the record's base-rate block, or zero when the
        /// record is null. The contract argument is not read.
        /// </summary>
        private decimal GetTarifInFicheItem_LLD1erLoyer(Item2018 _Item, ContratLocation _contrat)
        {

            if (_Item != null)
            {
                return _Item.TarifBaseItem.LLD_1erLoyer;
            }
            else
                return decimal.Zero;

        }

        /// <summary>
        /// Reads the following long-term payment from the record's base-rate block, or zero when
        /// the record is null.
        /// </summary>
        private decimal GetTarifInFicheItem_LLDLoyerSuivant(Item2018 _Item, ContratLocation _contrat)
        {
            if (_Item != null)
            {
                return _Item.TarifBaseItem.LLD_LoyerSuivant;
            }
            else
                return decimal.Zero;
        }
    }
}
