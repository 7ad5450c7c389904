using System;
using System.Collections.Generic;
using System.Linq;
using System.Globalization;
using System.Text.RegularExpressions;

namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// Classe helpeur pour les fonctions de conversion, insertion etc...
	/// </summary>
	public static class CustomFonctionHelper
	{
		/// <summary>
		/// remplissage d'une list de short à partir d'une string
		/// </summary>
		/// <param name="_str"></param>
		/// <param name="_readOnlyListOfShort"></param>
		public static void RempliListShortFromString(string _str, List<short> _readOnlyListOfShort)
		{
			// A null list, or a null or empty string, leaves the list untouched. Otherwise values
			// are appended and existing items are kept. "1,2,3" adds 1, 2 and 3.
			string[] tab;
			if (_readOnlyListOfShort != null)
			{
				if (_str != null)
				{
					if (_str != "")
					{
						tab = _str.Split(',');
						foreach (string valeur in tab)
						{
							// "1,,2" or a trailing comma throws FormatException, and 40000 throws
							// OverflowException. Values parsed before the failure stay in the
							// list.
							_readOnlyListOfShort.Add(short.Parse(valeur));
						}
					}
				}

			}
		}
		/// <summary>
		/// remplissage d'une list de int à partir d'une string
		/// </summary>
		/// <param name="_str"></param>
		/// <param name="_readOnlyListOfInteger"></param>
		public static void RempliListIntFromString(string _str, List<int> _readOnlyListOfInteger)
		{
			string[] tab;

			if (_readOnlyListOfInteger != null)
			{
				if (_str != null)
				{
					if (_str != "")
					{
						tab = _str.Split(',');
						foreach (string valeur in tab)
						{
							// Same rules as the short version, with int range.
							_readOnlyListOfInteger.Add(int.Parse(valeur));
						}
					}
				}

			}
		}

		/// <summary>
		/// remplissage d'une list de string à partir d'une string
		/// </summary>
		/// <param name="_str"></param>
		/// <param name="_readOnlyListOfString"></param>
		public static void RempliListStringFromString(string _str, List<string> _readOnlyListOfString)
		{
			string[] tab;
			if (_readOnlyListOfString != null)
			{
				if (_str != null)
				{
					if (_str != "")
					{
						tab = _str.Split(',');
						foreach (string valeur in tab)
						{
							// Empty pieces are kept: "a,,b" adds "a", "" and "b".
							_readOnlyListOfString.Add(valeur);
						}
					}
				}

			}
		}

		/// <summary>
		/// conversion list de short en string
		/// </summary>
		/// <param name="_readOnlyListOfShort"></param>
		/// <returns></returns>
		public static string ConvertiListShortToString(List<short> _readOnlyListOfShort)
		{
			string str;
			int count;
			str = "";

			if (_readOnlyListOfShort != null)
			{
				if (_readOnlyListOfShort.Count > 0)
				{
					// The counter starts at 1, so a comma follows every item but the last. [1,2,3]
					// gives "1,2,3"; null or empty gives "".
					count = 1;
					foreach (short valeur in _readOnlyListOfShort)
					{
						str = str + valeur.ToString();
						if (count < _readOnlyListOfShort.Count)
						{
							str = str + ",";
						}
						count = count + 1;
					}
				}
			}

			return str;
		}

		/// <summary>
		/// conversion list de int en string
		/// </summary>
		/// <param name="_readOnlyListOfInteger"></param>
		/// <returns></returns>
		public static string ConvertiListIntToString(List<int> _readOnlyListOfInteger)
		{
			string str;
			int count;
			str = "";

			if (_readOnlyListOfInteger != null)
			{
				if (_readOnlyListOfInteger.Count > 0)
				{
					count = 1;
					foreach (int valeur in _readOnlyListOfInteger)
					{
						str = str + valeur.ToString();
						if (count < _readOnlyListOfInteger.Count)
						{
							str = str + ",";
						}
						count = count + 1;
					}
				}
			}

			return str;
		}

		/// <summary>
		/// conversion list de string en string
		/// </summary>
		/// <param name="_readOnlyListOfString"></param>
		/// <returns></returns>
		public static string ConvertiListStringToString(List<string> _readOnlyListOfString)
		{
			string str;
			int count;
			str = "";

			if (_readOnlyListOfString != null)
			{
				if (_readOnlyListOfString.Count > 0)
				{
					count = 1;
					foreach (string valeur in _readOnlyListOfString)
					{
						// An item that contains a comma does not round-trip: ["a,b"] is split back
						// into two items. A null item adds nothing but still gets its comma.
						str = str + valeur;
						if (count < _readOnlyListOfString.Count)
						{
							str = str + ",";
						}
						count = count + 1;
					}
				}
			}

			return str;
		}

        /// <summary>
        /// Méthode de retour de la valeur d'un nombre décimal
        /// </summary>
        /// <param name="_strDecimal"></param>
        /// <returns></returns>
        public static decimal GetDecimalValue_FromString(string _strDecimal)
        {

            if (_strDecimal != "")
            {
                // Dots and commas become the current culture's decimal separator before Parse, which
                // uses the current culture. "1.5" and "1,5" both read as 1.5 whatever the culture.
                string separateur = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
                _strDecimal = _strDecimal.Replace(".", separateur).Replace(",", separateur);
                return decimal.Parse(_strDecimal);
            }
            else
            {
                // An empty string counts as 0.
                return 0;
            }

        }


        /// <summary>
        /// Méthode de vérification du format decimal
        /// </summary>
        /// <param name="_strDecimal"></param>
        /// <returns></returns>
        public static bool CheckFormatDecimal_FromString(string _strDecimal)
        {

            // An empty string is accepted as a valid format.
            if (_strDecimal != string.Empty)
            {
                _strDecimal = _strDecimal.Replace(".", ",");
                if (!CheckRegexDecimal(_strDecimal))
                {
                    return false;
                }
            }

            return true;
        }

        private static bool CheckRegexDecimal(string _str)
        {
            // Digits with an optional comma followed by digits. "12", "12,5" and "12.5" (after the
            // dot is replaced) pass; "12,", "-1" and "1 000" fail.
            Regex r1 = new Regex(@"^[0-9]\d*(\,\d+)?$");
            if (r1.IsMatch(_str))
            {
                return true;
            }
            return false;
        }

    }
}
