using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd 
{
    /// \class ModeReglementList
	/// <summary>
	/// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="ModeReglement"/>.
	/// </summary>
	public class ModeReglementList : System.Collections.Generic.List<ModeReglement>
	{
		#region Constructors

		/// <summary>
		/// <para>Initializes a new instance of the class ModeReglementList.</para>
		/// </summary>
		/// <remarks>
		/// Default constructor.
		/// </remarks>
		public ModeReglementList() 
		{
		}

		/// <summary>
		/// <para>Initializes a new instance of the class ModeReglementList using a collection of instances of type ModeReglement.</para>
		/// </summary>
		/// <exception cref="System.ArgumentNullException">
		/// The collection cannot be null.
		/// </exception>
		/// <param name="collection">The collection of type ModeReglement to initialize the list.</param>
		public ModeReglementList(IEnumerable<ModeReglement> collection) : base(collection)
		{
		}

		#endregion

		#region Methods

        /// <summary>
        /// Returns the first method whose short Id equals the int argument, or null. An id outside
        /// the short range never matches, because the comparison widens Id to int.
        /// </summary>
        public ModeReglement GetById(int id)
        {
            return Find(delegate(ModeReglement it) { return it.Id == id; });
        }

        #endregion
    }
}
