/*
 * Holds an immutable pair of integers, a member number and a replica number, that identifies the
 * parent member of an element. The public constructor takes both values, and the internal one sets
 * both to zero. Neither value can change after construction, since the properties have only
 * getters.
 */
namespace GsaAPI
{
	/// <summary>
	/// Structural Member that defines an element
	/// </summary>
	public class ParentMember
	{
		private int member;
		private int replica;

		/// <summary>
		/// Creates a reference to a parent member
		/// </summary>
		/// <param name="member">Member number of the element</param>
		/// <param name="replica">Replica node number of element for beams, columns and panels</param>
		public ParentMember(int member, int replica)
		{
			this.member = member;
			this.replica = replica;
		}

		/// <summary>
		/// Internal blank contertuctor
		/// </summary>
		internal ParentMember()
		{
			member = 0;
			replica = 0;
		}


		/// <summary>
		/// Member number of the element in GSA Model
		/// </summary>
		public int Member
		{
			get
			{
				return member;
			}
		}

		/// <summary>
		/// Replica node number. This provides a link when a member has been copied e.g. panel else zero
		///	Always zero for 1D elements.
		/// For panel elements which have been copied, PROXY nodes will be created within the panel mesh and 
		/// a position (%PA coordinate) will be allocated to the PROXY node in the element loop
		/// </summary>
		public int Replica
		{
			get
			{
				return replica;
			}
		}

	}
}
