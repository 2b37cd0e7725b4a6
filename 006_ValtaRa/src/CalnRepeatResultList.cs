/*
 * Holds the calibration repeat results of one event result and runs ordering and format checks
 * over them. Each added repeat is given that event result as its owner. Remove goes through List,
 * so the collection hooks raise ListChanged, while Add and Sort work on InnerList and raise
 * nothing. The chronological check reads the owner's date-only setting, so the owner must be set
 * before that check runs on two or more repeats.
 */
using System;
using ValtaRa.Exceptions;
using System.IO;
using System.Xml;


namespace ValtaRa;

[Serializable()]
public partial class CalnRepeatResultList : System.Collections.CollectionBase
{
    private EventResult eventResult;

    public event EventHandler ListChanged;

    internal void SetEventResult(EventResult eventResult)
    {
        this.eventResult = eventResult;
    }

    public CalnRepeatResultList() : base()
    {
    }

    public CalnRepeatResultList(EventResult eventResult)
    {
        this.eventResult = eventResult;
    }

    /// <summary>
    /// The index wraps modulo Count, so with three repeats index 4 returns the second one, and an
    /// empty list returns null instead of throwing.
    /// </summary>
    public CalnRepeatResult this[int indx]
    { get { return Count <= 0 ? null : (CalnRepeatResult)InnerList[indx % Count]; } }

    public int IndexOf(object value)
    {
        return List.IndexOf(value);
    }

    public CalnRepeatResult FirstCaln
    { get { return Count <= 0 ? null : ((CalnRepeatResult)InnerList[0]); } }

    public CalnRepeatResult LastCaln
    { get { return Count <= 0 ? null : ((CalnRepeatResult)InnerList[Count - 1]); } }

    /// <summary>
    /// Passes the list's current owner to the repeat before storing it, so repeats added before a
    /// later SetEventResult call keep the owner they were given then.
    /// </summary>
    public void Add(CalnRepeatResult cr)
    {
        cr.SetEventResult(eventResult);
        InnerList.Add(cr);
    }

    public void Remove(CalnRepeatResult cr)
    {
        List.Remove(cr);
    }

    public bool HasAnyRepeatAnyEnteredResultPoint()
    {
        for (int i = 0; i < Count; i++)
        {
            if (this[i].ResultPoints != null && this[i].ResultPoints.Count > 0)
            {
                return true;
            }
        }
        return false;
    }


    /// <summary>
    /// Compares the latest AsFound time with the earliest AsLeft time. For example, AsFound at
    /// 10:00 and 11:00 with AsLeft at 10:30 gives false, and a list lacking either phase gives
    /// true.
    /// </summary>
    public bool AreAllAsLeftAfterAllAsFound()
    {
        DateTime? lastAsFoundTime = new DateTime?();
        DateTime? firstAsLeftTime = new DateTime?();

        for (int i = 0; i < Count; i++)
        {
            if (this[i].CalnPhase == Constants.CalnPhases.AsFound)
            {
                if (!lastAsFoundTime.HasValue || this[i].CalnTime > lastAsFoundTime.GetValueOrDefault())
                {
                    lastAsFoundTime = this[i].CalnTime;
                }
            }
            if (this[i].CalnPhase == Constants.CalnPhases.AsLeft)
            {
                if (!firstAsLeftTime.HasValue || this[i].CalnTime < firstAsLeftTime.GetValueOrDefault())
                {
                    firstAsLeftTime = this[i].CalnTime;
                }
            }
        }
        if ((firstAsLeftTime.HasValue) && (lastAsFoundTime.HasValue) && (lastAsFoundTime.Value > firstAsLeftTime.Value))
        {
            return false;
        }
        return true;
    }

    public bool AreAllRepeatsInChronologicalOrder()
    {
        DateTime lastRepTime = DateTime.MaxValue; // set to invalid for first pass only.
        for (int i = 0; i < Count; i++)
        {
            if (i != 0)
            {
                // When times are shown, equal neighbours fail, so 09:00 followed by 09:00 returns
                // false. When the owner shows date only, equal times pass and only a step
                // backwards fails.
                if ((this[i].CalnTime <= lastRepTime && !eventResult.ShowDateOnly())
                    || (this[i].CalnTime < lastRepTime && eventResult.ShowDateOnly()))
                {
                    return false;
                }
            }
            lastRepTime = this[i].CalnTime;
        }
        return true;
    }

    /// <summary>
    /// Only checked when the owner shows date only; then every repeat must also show date only, and
    /// otherwise the result is true without looking at the repeats.
    /// </summary>
    public bool AreAllRepeatInSameDateTimeFormat()
    {
        if (eventResult.ShowDateOnly())
        {
            for (int i = 0; i < Count; i++)
            {
                if (!this[i].ShowDateOnly)
                {
                    return false;
                }
            }
        }
        return true;
    }

    /// <summary>
    /// Orders the repeats by their own default comparison and skips the change hooks, so no
    /// ListChanged is raised.
    /// </summary>
    public void Sort()
    {
        InnerList.Sort();
    }

    #region EventHandlers for sending events.

    protected override void OnInsertComplete(int index, object value)
    {
        base.OnInsertComplete(index, value);
        if (ListChanged != null)
        {
            ListChanged(this, EventArgs.Empty);
        }
    }


    protected override void OnRemoveComplete(int index, object value)
    {
        base.OnRemoveComplete(index, value);
        if (ListChanged != null)
        {
            ListChanged(this, EventArgs.Empty);
        }
    }


    protected override void OnSetComplete(int index, object oldValue, object newValue)
    {
        base.OnSetComplete(index, oldValue, newValue);
        if (ListChanged != null)
        {
            ListChanged(this, EventArgs.Empty);
        }
    }

    #endregion

    #region Xml Write methods

    internal CalnRepeatResultList(XmlTextReader xmlRd)  // constructor method
    {
        ReadValues(xmlRd);
    }

    internal const string BxDataVersion = "1.6";

    public string GetXml()
    {
        try
        {
            StringWriter sw = new StringWriter();
            XmlTextWriter xmlWr = new XmlTextWriter(sw);
            XmlHelpers.InitializeXmlTextWriter(xmlWr);
            WriteValues(xmlWr);
            // Closing the writer flushes its buffered output into the StringWriter before the text
            // is read.
            xmlWr.Close();
            return sw.ToString();
        }
        catch (System.Exception ex)
        {
            // Any failure while writing, including one inside WriteValues, is rethrown as
            // XmlSerializationException with the original as the inner exception.
            throw new XmlSerializationException("Xml serialization failed.", ex);
        }
    }

    #endregion
}
