using System;
using System.Collections;
using SmartLibrary.Common;
using SmartLibrary.Interfaces;

namespace SmartLibrary.Collections
{
	/// <summary>
	/// A series of ISLObject objects.
	/// </summary>
	[Serializable]
	public class LTIObjectCollection : CollectionBase , ICloneable
	{
		#region Members

		/// <summary>
		/// The event that is raised before clearing items from the collection.
		/// </summary>
		private LTEventHandler ixEventClear = null;

		/// <summary>
		/// The event that is raised after clearing items from the collection.
		/// </summary>
		private LTEventHandler ixEventClearComplete = null;

		/// <summary>
		/// The event that is raised before inserting an object into the collection.
		/// </summary>
		private LTEventHandler ixEventInsert = null;

		/// <summary>
		/// The event that is raised after inserting an object into the collection.
		/// </summary>
		private LTEventHandler ixEventInsertComplete = null;

		/// <summary>
		/// The event that is raised before removing an object from the collection.
		/// </summary>
		private LTEventHandler ixEventRemove = null;

		/// <summary>
		/// The event that is raised after removing an object from the collection.
		/// </summary>
		private LTEventHandler ixEventRemoveComplete = null;

		/// <summary>
		/// The event that is raised before sting an object in the collection.
		/// </summary>
		private LTEventHandler ixEventSet = null;

		/// <summary>
		/// The event that is raised after sting an object in the collection.
		/// </summary>
		private LTEventHandler ixEventSetComplete = null;

		/// <summary>
		/// The event that is raised before validating an object for the collection.
		/// </summary>
		private LTEventHandler ixEventValidate = null;

		#endregion

		#region Constructors

		/// <summary>
		/// Initializes an empty instance of the LTIObjectCollection Class.
		/// </summary>
		public LTIObjectCollection()
		{
		}

		/// <summary>
		/// Initializes an instance of the LTIObjectCollection Class 
		/// that is populated from the passed in LTIObjectCollection.
		/// </summary>
		/// <param name="ioObjectCollection">The object collection to copy from</param>
		public LTIObjectCollection( LTIObjectCollection ioObjectCollection )
		{
			//copy the list of objects from the passed in LTIObjectCollection
			foreach ( object loLTIObject in ioObjectCollection )
			{
				//add them to our list
				this.List.Add( loLTIObject );
			}
		}

		#endregion

		#region Properties

		/// <summary>
		/// Gets or Sets an ISLObject in the LTIObjectCollection with the specified index.
		/// </summary>
		public object this[ int ioIndex ]
		{
			// Reading by index raises no event. The setter goes through List, so the new value is
			// validated and the Set and SetComplete events fire.
			get { return( List[ ioIndex ] ); }
			set { List[ ioIndex ] = value; }
		}

		/// <summary>
		/// Gets an ISLObject in the LTIObjectCollection with the specified name.
		/// </summary>
		public object this[ string ioName ]
		{
			// The search is linear and returns the first item whose Name matches, so a duplicate
			// name after it is never reached. Returns null when nothing matches or the collection
			// is empty.
			get
			{
				//loop through each item in the list
				foreach ( LTIObject loObject in List )
				{
					//see if the names are the same
					if ( loObject.Name == ioName )
					{
						//we found it return it
						return ( loObject );
					}
				}
				//we didn't find it return a null
				return( null );
			}
		}

		#endregion

		#region Events

		/// <summary>
		/// This event occurs before the collection is cleared.
		/// </summary>
		public event LTEventHandler EventClear
		{
			add{ ixEventClear += value; }
			remove{ ixEventClear -= value; }
		}

		/// <summary>
		/// This event occurs after the collection is cleared.
		/// </summary>
		public event LTEventHandler EventClearComplete
		{
			add{ ixEventClearComplete += value; }
			remove{ ixEventClearComplete -= value; }
		}

		/// <summary>
		/// This event occurs before an object is inserted into the collection.
		/// </summary>
		public event LTEventHandler EventInsert
		{
			add{ ixEventInsert += value; }
			remove{ ixEventInsert -= value; }
		}

		/// <summary>
		/// This event occurs after an object is inserted into the collection.
		/// </summary>
		public event LTEventHandler EventInsertComplete
		{
			add{ ixEventInsertComplete += value; }
			remove{ ixEventInsertComplete -= value; }
		}

		/// <summary>
		/// This event occurs before an object is removed from the collection.
		/// </summary>
		public event LTEventHandler EventRemove
		{
			add{ ixEventRemove += value; }
			remove{ ixEventRemove -= value; }
		}

		/// <summary>
		/// This event occurs after an object is removed from the collection.
		/// </summary>
		public event LTEventHandler EventRemoveComplete
		{
			add{ ixEventRemoveComplete += value; }
			remove{ ixEventRemoveComplete -= value; }
		}

		/// <summary>
		/// This event occurs before the set method is called.
		/// </summary>
		public event LTEventHandler EventSet
		{
			add{ ixEventSet += value; }
			remove{ ixEventSet -= value; }
		}

		/// <summary>
		/// This event occurs after the set method is called.
		/// </summary>
		public event LTEventHandler EventSetComplete
		{
			add{ ixEventSetComplete += value; }
			remove{ ixEventSetComplete -= value; }
		}

		/// <summary>
		/// This event occurs before the validate method is called.
		/// </summary>
		public event LTEventHandler EventValidate
		{
			add{ ixEventValidate += value; }
			remove{ ixEventValidate -= value; }
		}

		#endregion

		#region Methods

		/// <summary>
		/// Adds the passed in ISLObject to the collection.
		/// </summary>
		/// <param name="ioValue">The object to be inserted into the collection</param>
		/// <returns>The index of the object added into the collection</returns>
		public int Add( object ioValue )
		{
			// List.Add runs OnValidate and then OnInsert before storing the item. A non-LTIObject
			// or null value throws, and nothing is added.
			return ( List.Add( ioValue ) );
		}

		/// <summary>
		/// Returns the index for the passed in ISLObject.
		/// </summary>
		/// <param name="ioValue">The object whose index is returned</param>
		public int IndexOf( object ioValue )
		{
			return ( List.IndexOf( ioValue ) );
		}

		/// <summary>
		/// Inserts the ISLObject at the specified index in the collection.
		/// </summary>
		/// <param name="ioIndex">The index to insert the object into</param>
		/// <param name="ioValue">The object  to insert into the collection</param>
		public void Insert( int ioIndex, object ioValue )
		{
			// The same validation and insert events run as in Add. An index below 0 or above Count
			// throws.
			List.Insert( ioIndex, ioValue );
		}

		/// <summary>
		/// Removes the instance of the ISLObject in the collection with the passed in parameter.
		/// </summary>
		/// <param name="ioValue">The object instance to be removed from the collection</param>
		public void Remove( object ioValue )
		{
			// Removal uses Equals and removes only the first match. The Remove events carry that
			// item's index.
			List.Remove( ioValue );
		}

		/// <summary>
		/// Determines if the collection contains the instance of the passed in ISLObject.
		/// </summary>
		/// <param name="ioValue">The object instance to look for</param>
		public bool Contains( object ioValue )
		{
			return( List.Contains( ioValue ) );
		}

		/// <summary>
		/// Attempts to move up the passed in object in the collection.
		/// </summary>
		/// <param name="ioValue">The value to move up</param>
		/// <returns>If the item is moved return true, else return false</returns>
		public bool MoveUp( object ioValue )
		{
			//see if the value exists in the collection
			if( !List.Contains( ioValue ) )
			{
				//throw an exception if it doesn't exist
				Exception loException = new Exception( "MoveUP Error: The item is not found in the collection." );
				// Contains runs first, so IndexOf below can never return -1.
				throw( loException );
			}

			//get the index
			int liIndex = List.IndexOf( ioValue );

			//see if we can move up
			if( liIndex > 0 )
			{
				// The swap is done through the indexer, so each move fires OnValidate, EventSet
				// and EventSetComplete twice. Between the two writes the moved item sits at both
				// positions, and handlers see that. For example, moving C in [A,B,C] gives [A,C,C]
				// after the first write and [A,C,B] after the second.
				object loTemp = List[ liIndex - 1 ];
				List[ liIndex - 1 ] = List[ liIndex ];
				List[ liIndex ] = loTemp;

				//return that we moved the object
				return( true );
			}

			//return that we didn't move the object
			return( false );
		}

		/// <summary>
		/// Attempts to move down the passed in object in the collection.
		/// </summary>
		/// <param name="ioValue">The value to move down</param>
		/// <returns>If the item is moved return true, else return false</returns>
		public bool MoveDown( object ioValue )
		{
			//see if the value exists in the collection
			if( !List.Contains( ioValue ) )
			{
				//throw an exception if it doesn't exist
				Exception loException = new Exception( "MoveDown Error: The item is not found in the collection." );
				// If the value occurs more than once, IndexOf finds the first occurrence, and only
				// that one is moved.
				throw( loException );
			}

			//get the index
			int liIndex = List.IndexOf( ioValue );

			//see if we can move down
			if( liIndex < List.Count - 1 )
			{
				// The swap has the same double Set events and the same momentary duplicate as in
				// MoveUp. For example, moving A in [A,B,C] gives [A,A,C] and then [B,A,C]. The
				// last item fails the Count - 1 check and returns false.
				object loTemp = List[ liIndex + 1 ];
				List[ liIndex + 1 ] = List[ liIndex ];
				List[ liIndex ] = loTemp;

				//return that we moved the object
				return( true );
			}

			//return that we didn't move the object
			return( false);
		}

		/// <summary>
		/// This method is invoked when clear is invoked from the collection.
		/// </summary>
		protected override void OnClear()
		{
			//call the base
			base.OnClear();

			//see if we have an event registered
			if ( ixEventClear != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();

				//call the event with our event object
				ixEventClear( this, loEvent );
			}
		}

		/// <summary>
		/// This method is invoked after clear is invoked on the collection.
		/// </summary>
		protected override void OnClearComplete()
		{
			//call the base
			base.OnClearComplete();

			//see if we have an event registered
			if ( ixEventClearComplete != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();

				//call the event with our event object
				ixEventClearComplete( this, loEvent );
			}
		}

		/// <summary>
		/// This method is invoked before an object is inserted into the collection.
		/// </summary>
		protected override void OnInsert( int ioIndex, object ioValue )
		{
			//call the base
			base.OnInsert( ioIndex, ioValue );

			//see if we have an event registered
			if ( ixEventInsert != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();
				// The index is boxed as an int in ObjRef1, and the value goes in ObjRef2.
				loEvent.ObjRef1 = ioIndex;
				loEvent.ObjRef2 = ioValue;

				//call the event with our event object
				ixEventInsert( this, loEvent );
			}
		}

		/// <summary>
		/// This method is invoked after an object is inserted into the collection.
		/// </summary>
		protected override void OnInsertComplete( int ioIndex, object ioValue )
		{
			//call the base
			base.OnInsertComplete( ioIndex, ioValue );

			//see if we have an event registered
			if ( ixEventInsertComplete != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();
				loEvent.ObjRef1 = ioIndex;
				loEvent.ObjRef2 = ioValue;

				//call the event with our event object
				ixEventInsertComplete( this, loEvent );
			}
		}

		/// <summary>
		/// This method is invoked before an object is removed from the collection.
		/// </summary>
		protected override void OnRemove( int ioIndex, object ioValue )
		{
			//call the base
			base.OnRemove( ioIndex, ioValue );
		
			//see if we have an event registered
			if ( ixEventRemove != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();
				loEvent.ObjRef1 = ioIndex;
				loEvent.ObjRef2 = ioValue;

				//call the event with our event object
				ixEventRemove( this, loEvent );
			}
		}

		/// <summary>
		/// This method is invoked after an object is removed from the collection.
		/// </summary>
		protected override void OnRemoveComplete( int ioIndex, object ioValue )
		{
			//call the base
			base.OnRemoveComplete( ioIndex, ioValue );

			//see if we have an event registered
			if ( ixEventRemoveComplete != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();
				loEvent.ObjRef1 = ioIndex;
				loEvent.ObjRef2 = ioValue;

				//call the event with our event object
				ixEventRemoveComplete( this, loEvent );
			}
		}

		/// <summary>
		/// This method is invoked before an object is set in the collection.
		/// </summary>
		protected override void OnSet( int ioIndex, object ioOldValue, object ioNewValue )
		{
			//call the base
			base.OnSet( ioIndex, ioOldValue, ioNewValue );

			//see if we have an event registered
			if ( ixEventSet != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();
				// ObjRef2 holds the value being replaced, and ObjRef3 holds the value replacing
				// it.
				loEvent.ObjRef1 = ioIndex;
				loEvent.ObjRef2 = ioOldValue;
				loEvent.ObjRef3 = ioNewValue;

				//call the event with our event object
				ixEventSet( this, loEvent );
			}
		}

		/// <summary>
		/// This method is invoked after an object is set in the collection.
		/// </summary>
		protected override void OnSetComplete( int ioIndex, object ioOldValue, object ioNewValue )
		{
			//call the base
			base.OnSetComplete( ioIndex, ioOldValue, ioNewValue );

			//see if we have an event registered
			if ( ixEventSetComplete != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();
				loEvent.ObjRef1 = ioIndex;
				loEvent.ObjRef2 = ioOldValue;
				loEvent.ObjRef3 = ioNewValue;

				//call the event with our event object
				ixEventSetComplete( this, loEvent );
			}
		}

		/// <summary>
		/// This method is invoked to validate an object for the collection.
		/// </summary>
		protected override void OnValidate( object ioValue )
		{
			//call the base
			base.OnValidate( ioValue );

			//see if the object implements ISLObject
			if ( !( ioValue is LTIObject) )
			{
				//throw an exception if it doesn't
				Exception loException = new Exception( "On Validate Error: The object must implement ISLObject before it is inserted in the collection." );
				// This check runs after the base validation, which already rejects null. That is
				// why the name lookup can read Name without a null check. A throw here stops the
				// add, insert or set before any insert or set event fires.
				throw( loException );
			}

			//see if we have an event registered
			if ( ixEventValidate != null )
			{
				//create an event object to pass in the event
				LTEvent loEvent = new LTEvent();
				// For validation, ObjRef1 holds the value itself, not an index, unlike the other
				// events.
				loEvent.ObjRef1 = ioValue;

				//call the event with our event object
				ixEventValidate( this, loEvent );
			}
		}

		#endregion
	
		#region Implementation of ICloneable

		/// <summary>
		/// Creates a new collection with the same ISLObjects as the original
		/// (Not a deep copy)
		/// </summary>
		/// <returns>A new LTIObjectCollection instance that is a copy of the instance</returns>
		public object Clone()
		{
			// The copy shares the same item instances, so a change to an item shows in both
			// collections. Event handlers are not copied.
			return ( new LTIObjectCollection( this ) );
		}

		#endregion
	}
}
