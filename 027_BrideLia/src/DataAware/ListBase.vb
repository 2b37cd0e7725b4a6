Option Strict On

Imports System

Namespace DataAware

    '    Base class for objects which are dataaware. The class is abstract, but not
    '    that all its methods are declared abstract and virtual.
    '
    '    The class handles common stuff that all sources implementig the
    '    IListDataSource should handle. This include error handling (when used together 
    '    with the class Session) and getting properly localized string resources (also used
    '    together with Session).
    '    
    ' Design note:
    '    Random access of indexed lists consist of two major problems:
    '       1) Retrieving the wellordered list of objects in a scrollable window on the 
    '          client browser.
    '         - If retrieving a wellordered list of objects from database and then this
    '           list is changed from the database, the problems are different depending on
    '           where in the sequence the current retrieved segment is positioned
    '           (at the top of the scroll windows, the bottom, or at random).
    '           Any procedure in the database that orders and then limits the returned
    '           records to a subsequence of the original list leave the subsequence in
    '           disorder if the originial list is changed before the complete sequence is
    '           retrieved.
    '           If the subsequences orders or limits is then specified by the first and
    '           last key of the subsequence or an relative position in the original list,
    '           problems occurs as a changed original list leaves the subsequence most
    '           probably in disorder.
    '           In Microsoft Access, the approach to use offset or row count to limit a
    '           select do not seam to work well when the result is orderd. For example, 
    '           "SELECT * FROM FUNC WHERE CODE > 4 AND CODE <= 6 ORDER BY NAME" seam to
    '           order the result in a temporary object and do the limit on the result in that
    '           object. This gives wrong result for objects on positions following the first
    '           in the result (ie. code 6 in the example above).
    '           Stored procedures in MS SQL Server or ORACLE might work better, but is not
    '           possible due to lack of access to these databases.
    '    1a) Update the complete list at regular intervals.
    '         - If previously retrieved list are reretrieved (potentially repeated) as a
    '           complete new list, then the list is always properly ordered, due to the fact
    '           that the select statement orders the result properly. This apply as long
    '           as we do not try to limit the result to part of the full list.
    '           The detection of when and what to reretrive is therefore the main problem
    '           to solve for this approach.
    '           Examples:
    '             - On a timed basis, without active detection whitch list to update
    '               (primary for small lists).
    '             - On detection of changes in a subset of the list, given the total list
    '               of candidates to include in the list.
    '    2) Maintaining the physical position of an object in a listbox
    '       even if the object is changed so it "should" be moved to a new position, or 
    '       removed from the list. And if this change occurs due to periodical updates
    '       or re-ordering of a list. It should also be possible to insert a new record in
    '       the list and maintain a well defined position for it.
    '         - The problem arise in all situation where a list "should" be updated when
    '           the record on, or close to the current position in the visible listbox is
    '           changed in a way so that it need to be moved to a new position in a sorted
    '           list.
    '         - Moving a record in the list is visualy experienced as a "jump" of the record
    '           either upwards or downwards along the list. When the record is highlighted
    '           it therefore can seam to "jump away" from or instead of the mouse when the
    '           use want to interact with the list (this result in "a hide and seek game"
    '           as the user don't know where the object will end up until it is there).
    '           - This problems occurs typicaly when an object is chaned from an
    '             independent device, or when a property of the object changes due to
    '             passive actions (not involving the current user) or when indirect change
    '             of objects take place. If the user rename an object himself or change some
    '             property of the object he should experience a change of position (enclosed
    '             by the focus of that user) and he is focused to the new position (at least
    '             on selection of the changed object). In this case he can be informed of
    '             the change and be able to follow the object. by any visual effects to focus
    '             an item that "jump". It even has the nice effect that no other objects in
    '             the list change its position, as the change of position is "understandable"
    '             from the user's point of view. Or that nothing is perceived wrong if the
    '             changed item do not follow the new position (e.g. is deleted).
    '         - The result is anything from getting new periodically changed positions in a 
    '           listbox due to regular updates, to uncontrolled reordering of the list box
    '           due to update from other sources or detached actions (such as a calibration in
    '           progress).
    '         - What we need to further define is then how list should be handled and updated to
    '           minimize unsuitable jumps but still give the feeling of an "alive, up to date
    '           list".
    '           For example, we know that automatic updates will "change" the order of the
    '           objects in the list over a longer time perspective, but that is quite ok if
    '           the updates are not too "jiggly" as the user then somehow get the feeing that
    '           "the list is changing over time" rather than beeing inside the business
    '           logics and making synchronocity assumtions there.
    '           Occational and indirect change of the answer to some query is typically
    '           acceptable in a system exposed to change to its physical data entities from
    '           somewhare else (independent of this system).
    '           This problem should b solved without automatic updates, but then you need
    '           to be aware of whetter "data supporting the complete list is updated after
    '           you retrieved an selected subset of it or any more detailed information
    '           based on this selection. In a finely grained object model with intended
    '           cachning behavior, a client side object can cache information about its
    '           sortorder relative a list of objects. This model need a strong awareness of
    '           which objects are selected, and updated if timestamp of the information
    '           shows to be wrong. (This approach add two problems; the object model and the
    '           maintenance of the model. Proxy side objects needed and valid time-information
    '           in related objects is more or less a must).
    '         - One good general solution to this problem is active monitoring of the
    '           candidate objects justifying the list. On change, the changes can be sent and
    '           updates to the client side automatically. This leaves the problems;
    '            - Impact on the layered datamodel
    '            - Bandwidth needed
    '             - This method impose strong requiremnt on both the databases datamodel and
    '                on bandwidth for information to be updated from the main database to the
    '                central processing database. For really complex database layers, with
    '                all business logic inside, this are still "state of the art". So the best
    '                method to reduce this problem relay on additional information (typically
    '                redundant to a certain extent) stored in hot spots in the data model. It
    '                is hard to define which hot spot to "save" in a complete data model, so
    '                it is therefore the approach to monitor "all candidates" that gives the
    '                greatest benefit / most configurable solution.
    '               - Monitoring of candidates actively can be done in different ways too;
    '                   - Just monitor for changes which as an impact on the monitored lists
    '                     (in this approach it is essential that all changes to objects in the
    '                      database come from the normal data access system, or is transferred
    '                      from outside (cleanly) to that system) 
    '                   - Change monitoring on a candidate list, and then monitor actively 
    '                     which data offer impact to the monitored list.
    '                      (This approach better reduces bandwidth but increases complexity of
    '                       programing and client-server load.)
    '          - In this case, the use of a "better" impact analysis is a key to reduce
    '            bandwidth. 
    '         - To avoid colliding problems on resource handling, the server centered
    '           active notifiation model imposes very strong restraints on locking mechanismas
    '           in the database. Or in the logic layer, on synchronized notification and
    '           resource handling when you do have a strong coordinating process layer.
    '           Frequent failing locks on specific resources, or complex locking mechanisms
    '           gives load on both network and central servers.
    '            - To overcome locking problems and synchronisation problems in a server
    '              centered model, even for the two approaches above, it is an attractive
    '              idea to remove the responsibility for locking from the central database, to
    '              a central part of the database layer, or a proxy linked by close
    '              relationship with some of the application object models.
    '              locking of resources will then imply a "client proxy" to run a transaction
    '              outside the "controll system" on the central side, and for the impact
    '              analysis to be distributed in the connection between the active objects in
    '              the application objects (on all levels) and the central layer.
    '          - The synchronisation problems is also involved in the question of time
    '            precision on data. The reflection  from the real world should in fact be 
    '            the time when a certain condition exists or when a certain change occurs,
    '            as this is detectable in any system except being able to scan the
    '            environment continously. And by that reason be logged as change-to-state
    '            actions. (In the special case of device state this is at least true in a
    '            general view as a default state of the device, as some implementations do
    '            have "state reflection during a calibration procedure etc.)
    '        - Moving objects in a visible listbox due to periodic updates as the Functions
    '            (devices) are monitored is in the application we talk about avoidable.
    '            As devices only changes state slowly, no periodical updates are necessary
    '            except for the selected status and one occational indirect API function for
    '            detection of devices with the new value on the changed searchstring for
    '            devices not recently handled by the system.
    '         - On the other hand, in a common application of different devices and different
    '           commercial "quality" on system, including internet based manipulation of
    '           data, periodic updates can't be avoided. For devices under surveillance,
    '           timedepent detections of state, so regular change of observation timestamp
    '           dependent status, is an everyday case.This approach should be developed as
    '           commercial filtering in setting up the watch of such dynamic dependencies
    '           and so set up what's watched when and how notifications can be handled. The
    '           problem on how to coordinate updates of several notification sources is
    '           really a kind of scheduling issue overhanging the timing in the event
    '           handling in more basic ways.
    '           
    Public MustInherit Class ListBase
        Inherits DataAwareBase
        Implements ValleRo.IListDataSource

#Region "Constructors & Destructors & Disposal"

        ''' <summary>
        '''     Creates an instance of the ListBase class.
        ''' </summary>
        Public Sub New()
            ' The session stays Nothing on this path. Assigning the Session property later also
            ' registers the object and subscribes it to transaction events.
            MyBase.New()
        End Sub

        ''' <summary>
        '''     Creates an instance of the ListBase class, with a given session.
        ''' </summary>
        ''' <param name="session">The session that the object should work in.</param>
        Protected Sub New(ByVal session As DataAwareSession)
            ' The field is assigned directly: RegisterObject is not called, no transaction
            ' handlers are added, and Nothing or a logged-out session is accepted. Such instances
            ' do not freeze updates during session transactions. Dispose still calls
            ' UnRegisterObject and removes the handlers, because it checks only that _session is
            ' set.
            _session = session
        End Sub

#End Region

#Region "IListDataSource"

        ''' <summary>
        '''     Gets all objects for a list.
        '''     This method should be overridden by the classes that inherit.
        ''' </summary>
        ''' <returns>The objects from database.</returns>
        Public Overridable Function GetObjects() As ValleRo.RenleRo.Base() Implements ValleRo.IListDataSource.GetObjects
            ' Derived classes call this only for the trace line and discard its result.
            System.Console.WriteLine("Called: " + Me.ToString + ".GetObjects()")
            ' Returns Nothing, not an empty array. A subclass that does not override GetObjects
            ' therefore hands Nothing to the list consumer.
            Return Nothing
        End Function

        ''' <summary>
        '''     Returns true if the list is in a state that supports adding of new objects.
        ''' </summary>
        ''' <returns>True if objects may be added.</returns>
        ''' <remarks>
        '''     This method and the method AddNewObject must be overridden, if the implementing
        '''     class supports adding of new objects.</remarks>
        Public Overridable Function IsAddNewAllowed() As Boolean Implements ValleRo.IListDataSource.IsAddNewAllowed
            ' Defaults to False because the base AddNewObject throws. A subclass that supports
            ' adding must override this to return True so consumers offer adding.
            Return False
        End Function

        ''' <summary>
        '''     Adds a new object.
        '''     This method must be overridden, if the implementing class supports addition of
        '''     new objects.</summary>
        ''' <param name = "objectToAdd">
        ''' The new object to be added (the "blank" object).</param>
        ''' <remarks>
        '''     Only one object can be added at a time.</remarks>
        Public Overridable Sub AddNewObject(ByVal objectToAdd As Object) Implements ValleRo.IListDataSource.AddNewObject
            ' Every list subclass that does not override this throws when a consumer adds an
            ' object.
            Throw New NotImplementedException
        End Sub

#End Region

    End Class

End Namespace
