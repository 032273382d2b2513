namespace Proficy.Historian.UserAPI
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;
    using System.Runtime.InteropServices;

    /// <summary>Managed class representing EnumeratedSetStateName</summary>
    public class EnumeratedSetStateName
    {
        public string StateName { get; set; }
        public int ReservedForFuture { get; set; }
    }
    /// <summary>Managed class representing EnumeratedSetState</summary>
    public class EnumeratedSetState
    {
        public object StateLowRawValue { get; set; }	//Enumerated set State Raw Value (can be of all data types)
        public object StateHighRawValue { get; set; }	//Enumerated set State Raw Value (can be of all data types)
        public int NumStatesNames { get; set; }	// Number of state name structures in the EnumeratedSetStateName pointer
        public List<EnumeratedSetStateName> StatesNames { get; set; } // name (string) of the state in an array of ihuEnumeratedSetStateName
        public string Description { get; set; }	// State description (80 characters)

        /// <summary>Initializes a new instance of the EnumeratedSetState class.</summary>
        public EnumeratedSetState()
        {
            StatesNames = new List<EnumeratedSetStateName>();
            NumStatesNames = 0;
            StateLowRawValue = 0;
            StateHighRawValue = 0;
        }
    }
    /// <summary>Managed class representing EnumeratedSet</summary>
    public class EnumeratedSet
    {
        public string Name { get; set; }    // Name of Enumerated set (32 characters)
        public List<EnumeratedSetState> EnumeratedState { get; set; } // Array of State structures
        public int NumberOfStates { get; set; }   // Number of states in the EnumeratedState Array
        public int NumberOfTagReferences { get; set; }   // Number declared tags referencing named data set
        public ihuDataType StateRawValueDataType { get; set; }	// Raw value data type of each state in the EnumeratedState Array
        public string AdministratorSecurityGroup { get; set; }   // Administrator of this named data set (32 characters)		
        public string Description { get; set; }  // Description of named data set (60 characters)
        public DateTime LastModifiedTime { get; set; }    // Time since GPS epoch of last named data set modification
        public string LastModifiedUser { get; set; } // Name of User who Last modified the named data set; max user name 96 chars

        /// <summary>Initializes a new instance of the EnumeratedSet class.</summary>
        public EnumeratedSet()
        {
            EnumeratedState = new List<EnumeratedSetState>();
            NumberOfStates = 0;
            NumberOfTagReferences = 0;
        }

        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();
            sb.AppendFormat("Name= {0}, AdministratorSecurityGroup= {1}, Description= {2}, LastModified= {3}, LastModifiedUser= {4}, Number of States= {5}\n", this.Name, this.AdministratorSecurityGroup, this.Description, this.LastModifiedTime.ToLocalTime(), this.LastModifiedUser, this.NumberOfStates);
            if (this.EnumeratedState == null)
                return sb.ToString();
            foreach (var item in this.EnumeratedState)
            {
                if (item.StatesNames != null && item.StatesNames.Count() > 0)
                    sb.AppendFormat("StateName= {0}, ", item.StatesNames[0].StateName);
                sb.AppendFormat("High= {0}, Low= {1}, Description= {2}.\n", item.StateHighRawValue, item.StateLowRawValue, item.Description);
            }
            return sb.ToString();
        }
    }
    #region UnManaged structures

    /// <summary>Native struct representing ihuEnumeratedSetStateName</summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct ihuEnumeratedSetStateName : IDisposable
    {
        public IntPtr StateName;    // name (string) of the state in an array of ihuEnumeratedSetStateName

        /// <summary>Initializes a new instance of the ihuEnumeratedSetStateName struct.</summary>
        public ihuEnumeratedSetStateName(EnumeratedSetStateName setName)
        {
            this = new ihuEnumeratedSetStateName();
            this.StateName = Marshal.StringToCoTaskMemAnsi(setName.StateName);
        }

        /// <summary>Convert unmanaged to managed</summary>
        public EnumeratedSetStateName ToEnumeratedSetStateName()
        {
            EnumeratedSetStateName nameState = new EnumeratedSetStateName();
            nameState.StateName = Marshal.PtrToStringAnsi(StateName);
            return nameState;
        }
        /// <summary>Clean up</summary>
        public void Dispose()
        {
            Marshal.FreeCoTaskMem(this.StateName);
            this.StateName = IntPtr.Zero;
        }
    }

    /// <summary>Native struct representing ihuEnumeratedSetState</summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct ihuEnumeratedSetState : IDisposable
    {
        public ihuValue StateLowRawValue;    //Enumerated set State Raw Value (can be of all data types)
        public ihuValue StateHighRawValue;    //Enumerated set State Raw Value (can be of all data types)
        public int NumStatesNames;  // Number of state name structures in the EnumeratedSetStateName pointer
        public IntPtr StatesNames;  // name (string) of the state in an array of ihuEnumeratedSetStateName
        public IntPtr Description;  // State description (80 characters)

        /// <summary>Initializes a new instance of the ihuEnumeratedSetState struct.</summary>
        public ihuEnumeratedSetState(EnumeratedSetState InState) : this(InState, ihuDataType.DoubleFloat)
        {
        }

        /// <summary>Initializes a new instance of the ihuEnumeratedSetState struct with the given raw value data type.</summary>
        public ihuEnumeratedSetState(EnumeratedSetState InState, ihuDataType dataType)
        {
            this = new ihuEnumeratedSetState();
            this.NumStatesNames = InState.NumStatesNames;
            if (InState.StateLowRawValue != null)
                this.StateLowRawValue.Assign(InState.StateLowRawValue, dataType);
            if (InState.StateHighRawValue != null)
                this.StateHighRawValue.Assign(InState.StateHighRawValue, dataType);
            this.AssignEnumeratedSetStateNames(InState.StatesNames);
            this.Description = Marshal.StringToCoTaskMemAnsi(InState.Description);
        }
        /// <summary>Convert unmanaged to managed</summary>
        public EnumeratedSetState ToEnumeratedSetState(ihuDataType dataType)
        {
            EnumeratedSetState state = new EnumeratedSetState();
            state.NumStatesNames = this.NumStatesNames;
            state.StateLowRawValue = this.StateLowRawValue.AsObject(dataType);
            state.StateHighRawValue = this.StateHighRawValue.AsObject(dataType);
            state.StatesNames = this.EnumeratedSetStateNameList;
            state.Description = Marshal.PtrToStringAnsi(this.Description);
            return state;
        }
        /// <summary>Clean up</summary>
        public void Dispose()
        {
            if(StatesNames != IntPtr.Zero)
            {
                IntPtr ptr = this.StatesNames;	// Don't modify this member inside the loop

                for (int i = 0; i < this.NumStatesNames; i++)
                {
                    ihuEnumeratedSetStateName SetState = (ihuEnumeratedSetStateName)Marshal.PtrToStructure(ptr, typeof(ihuEnumeratedSetStateName));
                    SetState.Dispose();
                    ptr = IntPtr.Add(ptr, Marshal.SizeOf(SetState));
                }
                Marshal.FreeCoTaskMem(this.StatesNames);
                this.StatesNames = IntPtr.Zero;
                this.NumStatesNames = 0;
            }

            Marshal.FreeCoTaskMem(this.Description);
            this.Description = IntPtr.Zero;
        }

        public List<EnumeratedSetStateName> EnumeratedSetStateNameList
        {
            get
            {
                if (this.StatesNames == IntPtr.Zero || this.NumStatesNames == 0) return null;

                List<EnumeratedSetStateName> nameList = new List<EnumeratedSetStateName>();
                IntPtr ptr = this.StatesNames;
                for (int i = 0; i < this.NumStatesNames; i++)
                {
                    ihuEnumeratedSetStateName SetState = (ihuEnumeratedSetStateName)Marshal.PtrToStructure(ptr, typeof(ihuEnumeratedSetStateName));
                    nameList.Add(SetState.ToEnumeratedSetStateName());
                    ptr = IntPtr.Add(ptr, Marshal.SizeOf(SetState));
                }
                return nameList;
            }
        }
        /// <summary>Assign a list of unmanaged enumerated set state names to the place holder</summary>
        public void AssignEnumeratedSetStateNames(List<EnumeratedSetStateName> InStateNames)
        {
            if (InStateNames == null)
                return;
            if (InStateNames.Count >= 1)
            {
                this.StatesNames = Marshal.AllocCoTaskMem(InStateNames.Count * Marshal.SizeOf(typeof(ihuEnumeratedSetStateName)));
                this.NumStatesNames = InStateNames.Count;
                IntPtr ptr = this.StatesNames;
                foreach (EnumeratedSetStateName SetState in InStateNames)
                {
                    ihuEnumeratedSetStateName unamangedSet = new ihuEnumeratedSetStateName(SetState);
                    Marshal.StructureToPtr(unamangedSet, ptr, true);
                    ptr = IntPtr.Add(ptr, Marshal.SizeOf(unamangedSet));
                }
            }
        }
    }
    /// <summary>Native struct representing ihuEnumeratedSet</summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct ihuEnumeratedSetProperties : IDisposable
    {
        public string EnumeratedSetName;    // Name of Enumerated set (32 characters)
        public IntPtr EnumeratedState;  // Array of State structures
        public int NumberOfStates;  // Number of states in the EnumeratedState Array
        public int NumberOfTagReferences;	// Number declared tags referencing named data set
        public ihuDataType StateRawValueDataType;	// Raw value data type of each state in the EnumeratedState Array
        public string AdministratorSecurityGroup;   // Administrator of this named data set (32 characters)		
        public string Description;  // Description of named data set (60 characters)	
        public IHU_TIMESTAMP LastModified;    // Time since GPS epoch of last named data set modification
        public string LastModifiedUser; // Name of User who Last modified the named data set; max user name 96 chars

        /// <summary>Initializes a new instance of the ihuEnumeratedSetProperties struct.</summary>
        public ihuEnumeratedSetProperties(EnumeratedSet InSet)
        {
            this = new ihuEnumeratedSetProperties();
            this.EnumeratedSetName = InSet.Name;
            this.NumberOfStates = InSet.NumberOfStates;
            this.NumberOfTagReferences = InSet.NumberOfTagReferences;
            this.StateRawValueDataType = InSet.StateRawValueDataType;
            this.AdministratorSecurityGroup = InSet.AdministratorSecurityGroup;
            this.AssignEnumeratedSetState(InSet.EnumeratedState);
            this.Description = InSet.Description;
            this.LastModified = new IHU_TIMESTAMP(InSet.LastModifiedTime);
            this.LastModifiedUser = InSet.LastModifiedUser;
        }
        /// <summary>Convert unmanaged to managed</summary>
        public EnumeratedSet ToEnumeratedSet()
        {
            EnumeratedSet set = new EnumeratedSet();
            set.Name = this.EnumeratedSetName;
            set.NumberOfStates = this.NumberOfStates;
            set.NumberOfTagReferences = this.NumberOfTagReferences;
            set.StateRawValueDataType = this.StateRawValueDataType;
            set.AdministratorSecurityGroup = this.AdministratorSecurityGroup;
            set.EnumeratedState = this.EnumeratedSetStateList;
            set.Description = this.Description;
            set.LastModifiedTime = this.LastModified.ToDateTime();
            set.LastModifiedUser = this.LastModifiedUser;
            return set;
        }

        public List<EnumeratedSetState> EnumeratedSetStateList
        {
            get
            {
                if (this.EnumeratedState == IntPtr.Zero || this.NumberOfStates == 0) return null;

                List<EnumeratedSetState> stateList = new List<EnumeratedSetState>();
                IntPtr ptr = this.EnumeratedState;
                for (int i = 0; i < this.NumberOfStates; i++)
                {
                    ihuEnumeratedSetState unmanaged = (ihuEnumeratedSetState)Marshal.PtrToStructure(ptr, typeof(ihuEnumeratedSetState));
                    stateList.Add(unmanaged.ToEnumeratedSetState(this.StateRawValueDataType));
                    ptr = IntPtr.Add(ptr, Marshal.SizeOf(unmanaged));
                }
                return stateList;
            }
        }
        /// <summary>Assign a list of unmanaged enumerated set states to the place holder</summary>
        public void AssignEnumeratedSetState(List<EnumeratedSetState> InStates)
        {
            if (InStates == null)
                return;
            if (InStates.Count >= 1)
            {
                this.EnumeratedState = Marshal.AllocCoTaskMem(InStates.Count * Marshal.SizeOf(typeof(ihuEnumeratedSetState)));
                this.NumberOfStates = InStates.Count;
                IntPtr ptr = this.EnumeratedState;
                foreach (EnumeratedSetState State in InStates)
                {
                    ihuEnumeratedSetState unamangedState = new ihuEnumeratedSetState(State, this.StateRawValueDataType);
                    Marshal.StructureToPtr(unamangedState, ptr, true);
                    ptr = IntPtr.Add(ptr, Marshal.SizeOf(unamangedState));
                }
            }
        }
        /// <summary>Clean up</summary>
        public void Dispose()
        {
            if (this.EnumeratedState != IntPtr.Zero)
            {
                IntPtr ptr = this.EnumeratedState;	// Don't modify this member inside the loop

                for (int i = 0; i < this.NumberOfStates; i++)
                {
                    ihuEnumeratedSetState enumeratedSetState = (ihuEnumeratedSetState)Marshal.PtrToStructure(ptr, typeof(ihuEnumeratedSetState));
                    enumeratedSetState.Dispose();
                    ptr = IntPtr.Add(ptr, Marshal.SizeOf(enumeratedSetState));
                }
                Marshal.FreeCoTaskMem(this.EnumeratedState);
                this.EnumeratedState = IntPtr.Zero;
                this.NumberOfStates = 0;
            }
        }
    }
    /// <summary>Native struct representing ihuEnumeratedSetRecordSet</summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct ihuEnumeratedSetRecordSet : IDisposable
    {
        public int NumberOfRecords;     // number of array elements returned in ihuEnumeratedSet Pointer
        public IntPtr EnumeratedSets;   //	Pointer to an array of Enumerated Set structures

        /// <summary>Enumerated sets in a managed format</summary>
        public List<EnumeratedSet> ToEnumeratedSets
        {
            get
            {
                if (EnumeratedSets == IntPtr.Zero ||  NumberOfRecords == 0) return null;

                List<EnumeratedSet> enumeratedSets = new List<EnumeratedSet>();

                IntPtr ptr = this.EnumeratedSets;	// Don't modify this member inside the loop

                for (int i = 0; i < this.NumberOfRecords; i++)
                {
                    ihuEnumeratedSetProperties SetProp = (ihuEnumeratedSetProperties)Marshal.PtrToStructure(ptr, typeof(ihuEnumeratedSetProperties));
                    enumeratedSets.Add(SetProp.ToEnumeratedSet());
                    ptr = IntPtr.Add(ptr, Marshal.SizeOf(SetProp));
                }
                return enumeratedSets;
            }
        }

        /// <summary>Clean up</summary>
        public void Dispose()
        {
            if (EnumeratedSets != IntPtr.Zero)
            {
                IntPtr ptr = this.EnumeratedSets;	// Don't modify this member inside the loop

                for (int i = 0; i < this.NumberOfRecords; i++)
                {
                    ihuEnumeratedSetProperties SetProp = (ihuEnumeratedSetProperties)Marshal.PtrToStructure(ptr, typeof(ihuEnumeratedSetProperties));
                    SetProp.Dispose();
                    ptr = IntPtr.Add(ptr, Marshal.SizeOf(SetProp));
                }
                Marshal.FreeCoTaskMem(this.EnumeratedSets);
                this.EnumeratedSets = IntPtr.Zero;
                this.NumberOfRecords = 0;
            }
        }
    }
    #endregion
}
