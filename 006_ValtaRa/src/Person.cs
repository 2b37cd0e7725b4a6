/*
 * Plain serializable record of a person's identity, title, note and mobile login settings, with no
 * behaviour beyond property access.
 */
using System;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for Person.
	/// </summary>
	[Serializable]
	public class Person
	{
        #region Member Variables
        private string m_ID;
        private bool m_isMobileSupervisor;
        #endregion

		#region Constructors
		public Person()
		{
		}
		#endregion

        #region Properties
        public string ID
        {
            get { return m_ID; }
            set { m_ID = value; }
        }
        
		public string Name { get; set; }
        
		public string Title { get; set; }
        
		public string UserNote { get; set; }
        
		public string MobilePassword { get; set; }
        
		public string MobilePasswordSalt { get; set; }
        
        public bool IsMobileSupervisor 
        {
            get { return m_isMobileSupervisor; }
            set { m_isMobileSupervisor = value; }
        }

        /// <summary>
        /// A byte, so the stored count ranges from 0 to 255.
        /// </summary>
        public byte NumberOfBadLoginsRemaining { get; set; }
        
        public bool Disabled { get; set; }
		#endregion
	}
}
