-- params: @From, @To, @Subject, @Body
-- The stand-in sends no mail: it keeps each one in MailOutbox.
INSERT INTO MailOutbox ([From], [To], Subject, Body, Queued) VALUES (@From, @To, @Subject, @Body, datetime('now', 'localtime'));
