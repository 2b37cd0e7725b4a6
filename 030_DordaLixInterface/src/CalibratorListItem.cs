using System;

namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for CalibratorListItem.
  /// </summary>
  public class CalibratorListItem
  {
    /// <summary>
    /// All six values are set only by the constructor and have no setters. Together they decide
    /// equality in Equals.
    /// </summary>
    private string m_communicationID;
    private string m_driverPath;
    private string m_calManufacturer;
    private string m_calModel;
    private string m_calSerialNumber;
    private string m_driver_clsid;

    /// <summary>
    /// Creates a new <see cref="CalibratorListItem"/> instance.
    /// </summary>
    public CalibratorListItem(string communicationID, string driverPath, string calManufacturer, string calModel, string calSerialNumber, string driver_clsid)
    {
      // Values are stored without checks. ToString calls ToString on the model and the serial
      // number, so those two must not be null.
      m_communicationID = communicationID;
      m_driverPath = driverPath;
      m_calManufacturer = calManufacturer;
      m_calModel = calModel;
      m_calSerialNumber = calSerialNumber;
      m_driver_clsid = driver_clsid;
    }

    /// <summary>
    /// Gets the communication id.
    /// </summary>
    /// <value>The communication id.</value>
    public string CommunicationID
    {
      get	{	return m_communicationID; }
    }

    /// <summary>
    /// Gets the driver path.
    /// </summary>
    /// <value>The driver path.</value>
    public string DriverPath
    {
      get	{	return m_driverPath; }
    }

    /// <summary>
    /// Gets the cal manufacturer.
    /// </summary>
    /// <value>The cal manufacturer.</value>
    public string CalManufacturer
    {
      get { return m_calManufacturer; }
    }

    /// <summary>
    /// Gets the cal model.
    /// </summary>
    /// <value>The cal model.</value>
    public string CalModel
    {
      get	{	return m_calModel; }
    }

    /// <summary>
    /// Gets the serial number.
    /// </summary>
    /// <value>The serial number.</value>
    public string CalSerialNumber
    {
      get	{	return m_calSerialNumber; }
    }

    /// <summary>
    /// Driver_clsid
    /// </summary>
    public string driver_clsid
    {
      get { return m_driver_clsid; }
    }

    /// <summary>
    /// Returns a <see cref="System.String"/> that represents the current <see cref="CalibratorListItem"/>.
    /// </summary>
    /// <returns></returns>
    public override string ToString()
    {
      // An empty serial number gives just the model, e.g. "M" instead of "M : ". Only the exact
      // empty string takes this branch.
      if (m_calSerialNumber == "")
      {
        return m_calModel.ToString();
      }
      else
      {
        return m_calModel.ToString() + " : " + m_calSerialNumber.ToString();
      }
    }

    /// <summary>
    /// Determines whether the specified <see cref="System.Object"/> is equal to this instance.
    /// </summary>
    /// <param name="obj">The <see cref="System.Object"/> to compare with this instance.</param>
    /// <returns>
    /// 	<c>true</c> if the specified <see cref="System.Object"/> is equal to this instance; otherwise, <c>false</c>.
    /// </returns>
    public override bool Equals(object obj)
    {
      // A null argument or one of another type is never equal, because the "is" test fails for
      // both.
      bool retVal = false;
      if (!(obj is CalibratorListItem))
      {
        return retVal;
      }

      // All six fields are compared as strings with ==, which is ordinal and case-sensitive. One
      // differing field, even in letter case, makes the items unequal.
      if((obj as CalibratorListItem).m_communicationID == m_communicationID &&
         (obj as CalibratorListItem).m_driverPath == m_driverPath &&
         (obj as CalibratorListItem).m_calManufacturer == m_calManufacturer &&
         (obj as CalibratorListItem).m_calModel == m_calModel &&
         (obj as CalibratorListItem).m_calSerialNumber == m_calSerialNumber &&
         (obj as CalibratorListItem).m_driver_clsid == m_driver_clsid)
      {
        return true;
      }
      return retVal;

    }

    /// <summary>
    /// Serves as a hash function for a particular type.
    /// </summary>
    /// <returns>
    /// A hash code for the current <see cref="System.Object"/>.
    /// </returns>
    public override int GetHashCode()
    {
      return base.GetHashCode();
    }
  }
}
