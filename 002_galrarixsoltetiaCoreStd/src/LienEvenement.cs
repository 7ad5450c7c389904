/*
 * Plain holder for a link record: an int id plus two int event references named parent and child.
 * Nothing checks that the two references differ or exist.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Objet métier :
	///	<list type="Bullet">
	///		<item>
	///			<description>Liens entre événement.</description>
	///		</item>
	///	</list>
	///	</summary>
	public class LienEvenement
	{

		public LienEvenement()
		{
		}
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdLien;
		
		public int IdLien
		{
			get
			{
				return m_IdLien;
			}

			set
			{
				m_IdLien = value;
			}
		}

		/// <summary>
		/// Both event references read 0 until they are set.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_EvtParent;
		
		public int EvtParent
		{
			get
			{
				return m_EvtParent;
			}

			set
			{
				m_EvtParent = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_EvtEnfant;
		
		public int EvtEnfant
		{
			get
			{
				return m_EvtEnfant;
			}

			set
			{
				m_EvtEnfant = value;
			}
		}


	}
}
