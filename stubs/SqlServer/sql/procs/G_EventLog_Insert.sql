-- Stands in for stored procedure G_EventLog_Insert: appends one audit row stamped with the server time.
INSERT INTO EventLog (EventDate, Severity, EventType, Component, ZalnevelUserID, Computer, EventMessage, SchoolID)
VALUES (localtimestamp, @Severity::integer, @EventType::integer, @Component::integer, @ZalnevelUserID, @Computer, @EventMessage, @SchoolID)
