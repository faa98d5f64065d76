/*
 * Gathers one ready-built expression builder for each kind of condition row, all created eagerly
 * in the constructor against one shared data context. Each builder gets a ConditionKey that names
 * the context value its expressions will read. The SimpleExpressionBuilder instances also take a
 * selector that picks the value to compare from a Conditions_ArrayDB row. ConditionBuilder reads
 * the builders only through the read-only properties, which return the same instances on every
 * access.
 */
using System.Linq;

using RuleEvaluator.Data;
using RuleEvaluator.Builder;
using RuleEvaluator.Builder.ExpressionBuilders;

namespace RuleEvaluator.Builder.ExpressionBuilders
{
    /// <summary>
    /// Class to represent as a factory for "*ExpressionBuilder" instances. 
    /// <br/>
    /// used mostly as a factory.
    /// </summary>
    internal class ExpressionBuilderFactory
    {
        #region Members

        /// <summary>
        /// Set once in the constructor; the builders hold their own reference to the same context.
        /// </summary>
        protected ConditionDataDataContext m_cddc;

        private ObjectExpressionBuilder m_sourceExpressionBuilder;

        private ObjectExpressionBuilder m_subjectExpressionBuilder;

        private ObjectExpressionBuilder m_bodyExpressionBuilder;

        private ObjectExpressionBuilder m_destinationExpressionBuilder;

        /// <summary>
        /// This one builder serves two row codes, DEVICE_OR_PROCESS and PROCESS.
        /// </summary>
        private SimpleExpressionBuilder m_deviceOrProcessExpressionBuilder;

        private SimpleExpressionBuilder m_classificationExpressionBuilder;

        private SimpleExpressionBuilder m_serviceExpressionBuilder;

        private SimpleExpressionBuilder m_incidentExpressionBuilder;

        private ConditionExpressionBuilder m_conditionExpressionBuilder;

        private TimeFrameExpressionBuilder m_timeFrameExpressionBuilder;

        private ParameterExpressionBuilder m_parameterExpressionBuilder;

        #endregion

        #region Member proparties

        /// <summary>
        /// Every getter returns the instance made in the constructor; nothing is created lazily or
        /// replaced later.
        /// </summary>
        public ObjectExpressionBuilder SourceExpressionBuilder
        {
            get { return m_sourceExpressionBuilder; }
        }

	    public  ObjectExpressionBuilder SubjectExpressionBuilder
	    {
		    get { return m_subjectExpressionBuilder;}
	    }

	    public  ObjectExpressionBuilder BodyExpressionBuilder
	    {
            get { return m_bodyExpressionBuilder; }
	    }

	    public  ObjectExpressionBuilder DestinationExpressionBuilder
	    {
            get { return m_destinationExpressionBuilder; }
	    }

	    public  SimpleExpressionBuilder DeviceOrProcessExpressionBuilder
	    {
            get { return m_deviceOrProcessExpressionBuilder; }
	    }

	    public  SimpleExpressionBuilder ClassificationExpressionBuilder
	    {
            get { return m_classificationExpressionBuilder; }
	    }

	    public  SimpleExpressionBuilder ServiceExpressionBuilder
	    {
            get { return m_serviceExpressionBuilder; }
	    }

	    public  SimpleExpressionBuilder IncidentExpressionBuilder
	    {
            get { return m_incidentExpressionBuilder; }
	    }

	    public  ConditionExpressionBuilder ConditionExpressionBuilder
	    {
            get { return m_conditionExpressionBuilder; }
	    }

	    public  TimeFrameExpressionBuilder TimeFrameExpressionBuilder
	    {
            get { return m_timeFrameExpressionBuilder; }
	    }

	    public  ParameterExpressionBuilder ParameterExpressionBuilder
	    {
            get { return m_parameterExpressionBuilder; }
	    }

        #endregion

        #region Constructor

        /// <summary>
        /// This Ctor get the ConditionDataDataContext as the DB context;
        /// </summary>
        public ExpressionBuilderFactory(ConditionDataDataContext cddc)
        {
            m_cddc = cddc;
            m_sourceExpressionBuilder = new ObjectExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.SOURCE));
            m_subjectExpressionBuilder = new ObjectExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.SUBJECT));
            m_bodyExpressionBuilder = new ObjectExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.BODY));
            m_destinationExpressionBuilder = new ObjectExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.DESTINATION));
            // For device or process rows and for classification rows, the compared value is the
            // row's Value column as stored.
            m_deviceOrProcessExpressionBuilder = new SimpleExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.DEVICE_OR_PROCESS), expRow => expRow.Value);
            m_classificationExpressionBuilder = new SimpleExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.CLASSIFICATION), expRow => expRow.Value);
            // The service value is not read from the row directly. The row's Object is matched
            // against Incidents.IsProblem, and the Inumber of that incident is used. Because the
            // selector captures cddc, each call runs a query; SingleOrDefault throws if more than
            // one incident matches.
            m_serviceExpressionBuilder = new SimpleExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.INCIDENT), 
                expRow => cddc.Incidents.SingleOrDefault(inc => inc.IsProblem == expRow.Object).Inumber);
            
            // For incident rows, the row's Object column is used as the value without any lookup.
            m_incidentExpressionBuilder = new SimpleExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.INCIDENT), expRow => expRow.Object);
            // The condition, time frame and parameter builders receive only the context and a key,
            // with no value selector.
            m_conditionExpressionBuilder = new ConditionExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.CONDITION));
            m_timeFrameExpressionBuilder = new TimeFrameExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.TIMEFRAME));
            m_parameterExpressionBuilder = new ParameterExpressionBuilder(cddc, new ConditionKey(ConditionTypeEnum.PARAMETER));
        }

        #endregion
    }
}
