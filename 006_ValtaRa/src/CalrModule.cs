/*
 * Keeps a calibrator's modules in a list typed to CalrIOModule, reads and writes that list as XML,
 * and finds modules by position or by ModuleID. CalrIOModule gives every module an abstract
 * CompareTo, which ToString uses to sort the list before printing it. ReadValues walks reader
 * nodes until the list's own end tag. It adds MeasModule and RefSensor elements at once but holds
 * each Weight back until its Range and QuantityValue elements are read. WriteValues writes the
 * same layout, putting a Weight's first specs right after the Weight so ReadValues can attach them
 * again.
 */
using System;
using System.Collections;
using System.Xml;



namespace ValtaRa
{
    [Serializable]
    public abstract class CalrIOModule : IComparable
    {

        protected CalrIOModule()
        {
        }

        public abstract int CompareTo(object obj);

    }


    [Serializable]
    public class CalrModulesList : CollectionBase
    {
        public CalrModulesList()
        { }

        /// <summary>
        /// Gets the module at the given index, wrapping around the list length
        /// </summary>
        /// <param name="indx"></param>
        /// <returns>null if the list is empty</returns>
        public CalrIOModule this[int indx]
        {
            // The index wraps by remainder: with 3 modules, index 7 reads position 7 % 3 = 1. A
            // negative index stays negative after %, so it is not wrapped and goes straight to
            // InnerList.
            get
            {

                if (Count > 0)
                {
                    return (CalrIOModule)InnerList[indx % Count];
                }
                else
                    return null;
            }


        }

        /// <summary>
        /// A null module is refused and reported as -1; otherwise the return is the new position
        /// from InnerList.
        /// </summary>
        public int Add(CalrIOModule module)
        {
            if (module != null)
                return InnerList.Add(module);
            else
                return -1;
        }


        public CalrIOModule this[ModuleID modID]
        {
            get
            {
                return GetModuleByModuleID(modID);
            }
        }

        /// <summary>
        ///  Returns the module matching the given id, or null if not present
        /// </summary>
        /// <param name="modID"></param>
        /// <returns></returns>
        public CalrIOModule GetModuleByModuleID(ModuleID modID)
        {
            // Each module's own Equals, given the ModuleID, decides the match, and the first match
            // in list order wins.
            foreach (CalrIOModule module in InnerList)
            {
                if (module.Equals(modID))
                    return module;
            }

            return null;
        }



        public override string ToString()
        {
            System.Text.StringBuilder strBld = new System.Text.StringBuilder();
            // Sorts the list in place through the modules' CompareTo, so the positions used by the
            // int indexer change after printing.
            InnerList.Sort();
            foreach (CalrIOModule module in this)
            {
                strBld.Append(module.ToString());
                strBld.Append("\n");
            }
            return strBld.ToString();
        }

        #region XML Read Write

        public CalrModulesList(XmlTextReader xmlRd)
        {
            ReadValues(xmlRd);
        }

        internal void ReadValues(XmlTextReader xmlRd)
        {
            Weight currWeight = null;
            MassModuleSpecs specs = null;
            bool needSpecsFlag = false;

            // Reads until the end tag named after this class. The pending Weight is added only at
            // the next Weight element or at that end tag, so it lands after any modules read in
            // between; if the stream ends first, it is never added.
            while (xmlRd.Read())
            {
                if (xmlRd.NodeType == XmlNodeType.Element)
                {
                    if (xmlRd.Name == typeof(MeasModule).Name)
                    {
                        MeasModule newModule = new MeasModule(xmlRd);
                        Add(newModule);
                    }
                    else if (xmlRd.Name == typeof(RefSensor).Name)
                    {
                        RefSensor newSensor = new RefSensor(xmlRd);
                        Add(newSensor);
                    }
                    else if (xmlRd.Name == typeof(Weight).Name)
                    {
                        // A new Weight closes the previous one: the previous Weight gets the last
                        // specs read and is added before the new one becomes pending.
                        if (needSpecsFlag)
                        {
                            if (currWeight != null)
                            {
                                currWeight.Specs.Add(specs);
                                Add(currWeight);
                                currWeight = null;
                                needSpecsFlag = false;
                            }
                        }
                        currWeight = new Weight(xmlRd);
                        needSpecsFlag = true;
                    }
                    else if (xmlRd.Name == typeof(Range).Name)
                    {
                        // Each Range starts a fresh specs object, which the QuantityValue branch
                        // below fills, so a Range must come before its QuantityValue elements.
                        specs = new MassModuleSpecs();
                        specs.Range = new Range(xmlRd);
                        specs.DataIOMethod = Constants.IOMethods.KEYED;
                    }
                    else if (xmlRd.Name == typeof(QuantityValue).Name)
                    {
                        specs.AdditivePart = new QuantityValue(xmlRd, "AdditivePart");
                        // The first QuantityValue becomes the additive part; a further
                        // QuantityValue is read as the percent part only if one is found.
                        XmlHelpers.MoveToNext(xmlRd, typeof(QuantityValue));
                        if (XmlHelpers.MoveToNext(xmlRd, typeof(QuantityValue)))
                        {
                            specs.PercentPart = new QuantityValue(xmlRd, "PercentPart");
                        }
                    }
                }
                else if (xmlRd.NodeType == XmlNodeType.EndElement)
                {
                    if (xmlRd.Name == this.GetType().Name)
                    {
                        // Adds the Weight still pending when the list closes, the same way the
                        // Weight branch does.
                        if (needSpecsFlag && currWeight != null)
                        {
                            currWeight.Specs.Add(specs);
                            Add(currWeight);
                            currWeight = null;
                            needSpecsFlag = false;
                        }
                        return;
                    }
                }
            }
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(this.GetType().Name.ToString());
            xmlWr.WriteComment("List of Modules");

            foreach (Module mod in InnerList)
            {
                mod.WriteValues(xmlWr);

                // Only Weight modules carry specs, and only the first entry is written: Range
                // first, then the parts labelled by Purpose, in the order ReadValues expects.
                if ((mod as MeasModule) is Weight)
                {
                    if (((Weight)mod).Specs != null)
                    {
                        ((Weight)mod).Specs[0].Range.WriteValues(xmlWr);
                        if (((Weight)mod).Specs[0].AdditivePart != null)
                        {
                            ((Weight)mod).Specs[0].AdditivePart.Purpose = "AdditivePart";
                            ((Weight)mod).Specs[0].AdditivePart.WriteValues(xmlWr);
                        }
                        if (((Weight)mod).Specs[0].PercentPart != null)
                        {
                            ((Weight)mod).Specs[0].PercentPart.Purpose = "PercentPart";
                            ((Weight)mod).Specs[0].PercentPart.WriteValues(xmlWr);
                        }
                    }
                }
            }
            // A full end tag is written even for an empty list, so ReadValues sees an EndElement
            // named after this class rather than a self-closing element and can return.
            xmlWr.WriteFullEndElement();
        }


        #endregion

    }

}
