using System;
using ValleRo.RenleRo;

namespace ValleRo
{
    /// <summary>
    /// datasource for treeview controls
    /// </summary>
    public interface ITreeDataSource : IDataAware
    {
        /// <summary>
        /// Gets child objects of the given parent object. When parent is null, returns all top-level objects.
        /// 
        /// This method is called each time a node is expanded.
        /// </summary>
        Base[] GetNodes(Base parent);

        /// <summary>
        /// Gets child objects of the given parent object. This method is called when dealing with data
        /// that has node-specific indexes. That is, when getting all similar objects by calling some
        /// methods the data is returned in some order, but when trying to get the same object by calling
        /// another method (such as when expanding a node) the order is got as it was at that point while
        /// when the user selects the 'get all data' -node, the all data is returned in order, and the selected
        /// node is handled as it would already be included in the data (even if it wasn't yet expanded).
        /// This makes this kind of objects' index sets be somewhat dependant, which is not desired, but also
        /// makes it possible to get all data selectively.
        /// </summary>
        /// <param name="parent">Parent base object</param>
        /// <returns>Next set of nodes when all included</returns>
        Base[] GetNodes(Base parent, bool getAllData);

        /// <summary>
        /// Gets objects when user activates 'MoreNodesExist' node. Returns usually more such objects
        /// as returned by GetObjects command, but shows only part of them to user to keep application
        /// RAM usage tolerable.
        /// </summary>
        /// <param name="lastNodeIndex">Index of the last actually returned object</param>
        Base[] GetMoreNodes(int lastNodeIndex);

        /// <summary>
        /// Gets all objects when user activates 'GetAllNodes' node. Returns all objects, regardless
        /// of the current position with GetMoreNodes (the whole result-set is returned at once).
        /// </summary>
        Base[] GetAllNodes();
    }
}
