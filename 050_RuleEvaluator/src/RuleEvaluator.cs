using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using GraphCycleDetector;
using System.Threading;
using RuleEvaluator.Builder;
using RuleEvaluator.Conditions;
using RuleEvaluator.Data;

namespace RuleEvaluator
{
	/// <summary>
	/// Base class for all functionality. This object is a singleton class which encapsulates all hte functionality of this kit. <see cref="Instance"/> property will return the RuleEvaluator object.
	/// </summary>
    public class RuleEvaluator
    {
        private static object syncRoot = new Object();
        private static volatile RuleEvaluator instance;

        public static RuleEvaluator Instance
        {
            get {
                // Double-checked locking: the unlocked check skips the lock once built, and
                // volatile keeps other threads from seeing a partly built instance.
                if (instance == null)
                {
                    lock (syncRoot)
                    {
                        if (instance == null)
                            instance = new RuleEvaluator();
                    }
                }

                return instance; 
            }
        }

        // Lock for multithreading purposes
        private ReaderWriterLockSlim rwLock = new ReaderWriterLockSlim();

        private Dictionary<int, Condition> m_conditions;
        private Dictionary<int, Condition> m_conditionsTmp;
        public static string connectionString = null;

        private ConditionDataDataContext m_cddc;
        private ConditionBuilder m_builder;

        private Graph<ConditionNode> m_conditionsDependency;
        private Graph<ConditionNode> m_conditionsDependencyTmp;
        private Dictionary<int, ConditionNode> m_conditionNodes;
		private bool m_ready = false;

        /// <summary>
        /// connectionString must be set before the first Instance access, otherwise the constructor
        /// throws and no instance is cached.
        /// </summary>
        private RuleEvaluator()
        {
            if(connectionString == null)
                throw new Exception("[RuleEvaluator:ctor] - Cannot create an instance without a connectionString value set");
        
            m_cddc = new ConditionDataDataContext(connectionString);
             
        }



        /// <summary>
        /// This method will build all the conditions existing in the DB's Conditions table in order to load the rule base.
        /// In multithreaded environment the rule base remain accessible during build and the conditions dictionary is swapped on complete
        /// </summary>
        public void BuildAllConditions()
        {
            if (connectionString == null)
                throw new Exception("[RuleEvaluator:BuildAllConditions] - Connection string is null, please set the static variable "+
                         "ConnectionString before running this method");

            // A fresh data context is made for every rebuild so rows are read anew.
            m_cddc = new ConditionDataDataContext(connectionString);

				// EvaluateCondition throws while this is false, so during a rebuild readers are
				// refused instead of seeing the old rule base.
				m_ready = false;
				m_builder = new ConditionBuilder(m_cddc);
				m_conditionsDependency = new Graph<ConditionNode>();
				m_conditionNodes = new Dictionary<int, ConditionNode>();
				m_conditionsTmp = new Dictionary<int, Condition>();
				m_conditionsDependencyTmp = new Graph<ConditionNode>();
				StringBuilder errorString = new StringBuilder();

				// Build  all existing conditions
				foreach (ConditionDB cond in m_cddc.ConditionDBs)
				{
					try
					{
						// A failing condition is recorded and skipped so the rest can still load;
						// the collected messages are thrown after the swap.
						BuildCondition(cond);
					}
					catch (Exception e)
					{
						errorString.AppendLine(e.Message);
					}
				}

				// A cycle aborts before the swap, leaving the previously swapped dictionary in
				// place but m_ready false.
				if (m_conditionsDependencyTmp.IsCyclic())
				{
					throw new Exception("[RuleEvaluator:BuildAllConditions] - Could not build Condition Base - cyclic condition calls were found");
				}
				// Only the reference swap happens under the write lock; all building is done on
				// the temporary collections with no lock held.
				rwLock.EnterWriteLock();
				// swap
				m_conditions = m_conditionsTmp;
				m_conditionsDependency = m_conditionsDependencyTmp;
				rwLock.ExitWriteLock();
				m_ready = true;
				if (errorString.Length > 0)
					throw new Exception("[RuleEvaluator:BuildAllConditions] - Build all conditions completed but some errors recieved during building: \n" + errorString.ToString());
        }

        /// <summary>
        /// This method builds a specific condition if it does not yet exist in the condition dictionary
        /// </summary>
        /// <param name="conditionID"></param>
        public Condition BuildCondition(int conditionID)
        {
			
			// Single throws when no row has this number.
			ConditionDB cond = m_cddc.ConditionDBs.Single(c => c.Number == conditionID);

            return BuildCondition(cond);

        }

        public bool TestConditionsCyclic(int from, int to)
        {
            ConditionNode f = GetConditionNode(from);
            ConditionNode t = GetConditionNode(to);

            // The edge is added to the live graph only long enough to test it and removed
            // afterwards unless it was already there, leaving the graph unchanged.
            bool existed = m_conditionsDependency.GetAdj(f).Contains(t);
            m_conditionsDependency.AddEdge(f, t);
            bool cyclic = m_conditionsDependency.IsCyclic();

            if (!existed)
                m_conditionsDependency.RemoveEdge(f, t);
            return cyclic;
        }

        private ConditionNode GetConditionNode(int nodeId)
        {
            ConditionNode node;
            // Nodes are cached by id so every edge touching the same condition shares one node
            // object.
            if (!m_conditionNodes.TryGetValue(nodeId, out node))
            {
                node = new ConditionNode(nodeId);
                m_conditionNodes.Add(nodeId, node);
            }
            return node;
        }

        public void AddConditionDependency(int from, int to)
        {
            ConditionNode f = GetConditionNode(from);
            ConditionNode t = GetConditionNode(to);
            m_conditionsDependencyTmp.AddEdge(f, t);
            // A dependency that would close a loop is rolled back before throwing, so the
            // temporary graph stays acyclic.
            if (m_conditionsDependencyTmp.IsCyclic())
            {
                m_conditionsDependencyTmp.RemoveEdge(f, t);
                throw new Exception("[RuleEvaluator:AddConditionDependency] - Found cycle when tryin to add dependency from " + from + " to " + to);
            }
            
        }

        public Condition BuildCondition(ConditionDB cond)
        {
            Condition retVal;
            // If the condition was not yet built, build it now
            if (!m_conditionsTmp.TryGetValue(cond.Number, out retVal))
            {
                // Build the expressions
				var exp = m_builder.ConvertConditionToExpression(cond);
				exp.PreProcess();

				// Create the condition
				retVal = new Condition(cond, exp);

				// Append to the condition table
                m_conditionsTmp.Add(cond.Number, retVal);

            }
  
            return retVal;
        }

		public bool EvaluateCondition(int conditionId, Context context)
		{
			if (!m_ready)
				throw new Exception("[RuleEvaluator:EvaluateCondition] - Could not evaluate condition, rules base is not ready. Make sure you called BuildAllConditions method");

			Condition cond = null;
			try
			{
				rwLock.EnterReadLock();
				// Only the lookup is under the read lock; evaluation runs outside it, since a
				// later swap replaces the dictionary and leaves the found condition usable.
				if (!m_conditions.TryGetValue(conditionId, out cond))
					throw new Exception("[RuleEvaluator:EvaluateCondition] - Could not find condition number " + conditionId + " in built expressions");
			}
			finally
			{
				rwLock.ExitReadLock();
			}
			return cond.Evaluate(context);
		}
    }
}
